''' <summary>
''' 一覧（スプレッドシート）の編集状態。値は GrapeCity.Win.ElTabelle.EditType の同じ意味の値に合わせてあります。
''' </summary>
Public Enum EditType
    ''' <summary>プログラムからの設定中（キー入力による編集なし）</summary>
    内部編集 = GrapeCity.Win.ElTabelle.EditType.ReadOnly
    ''' <summary>キーボード入力と同じ編集</summary>
    キーボード入力同等 = GrapeCity.Win.ElTabelle.EditType.None
End Enum

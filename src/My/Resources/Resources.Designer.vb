Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("EturanKanri.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  stop に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property _stop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("stop", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  ＦＤ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property ＦＤ() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ＦＤ", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  PC に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property PC() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PC", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  カレンダー に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property カレンダー() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("カレンダー", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  コピー に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property コピー() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("コピー", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  ファイル に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property ファイル() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ファイル", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  プリンタ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property プリンタ() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("プリンタ", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  プレビュー に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property プレビュー() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("プレビュー", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  中止 に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 中止() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("中止", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  取り込み に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 取り込み() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("取り込み", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  戻る小 に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 戻る小() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("戻る小", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  更新 に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 更新() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("更新", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  検索小 に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 検索小() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("検索小", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  検索小1 に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 検索小1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("検索小1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  消しゴム に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 消しゴム() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("消しゴム", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_水028_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_水028_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_水028_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_水030_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_水030_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_水030_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_水032_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_水032_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_水032_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_水033_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_水033_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_水033_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_水044_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_水044_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_水044_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_水055_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_水055_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_水055_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_水057_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_水057_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_水057_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_緑044_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_緑044_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_緑044_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_緑055_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_緑055_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_緑055_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_青033_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_青033_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_青033_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_青034_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_青034_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_青034_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_青044_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_青044_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_青044_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_青045_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_青045_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_青045_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_青049_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_青049_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_青049_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_青053_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_青053_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_青053_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_青055_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_青055_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_青055_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_青057_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_青057_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_青057_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  管理ボタン背景_青074_ に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 管理ボタン背景_青074_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("管理ボタン背景_青074_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  試食 に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 試食() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("試食", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  貼り付け に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 貼り付け() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("貼り付け", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  選択 に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 選択() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("選択", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  鉛筆 に類似した型 System.Drawing.Bitmap のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property 鉛筆() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("鉛筆", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

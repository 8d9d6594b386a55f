Partial Class frm名簿データ個別更新
    Inherits EturanKanri.frmベース

    Friend WithEvents txt転入届出日 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents chk新有権者 As System.Windows.Forms.CheckBox
    Friend WithEvents lbl処理モード As System.Windows.Forms.Label
    Friend WithEvents cmd生年月日 As System.Windows.Forms.Button
    Friend WithEvents cmd転入届出日 As System.Windows.Forms.Button
    Friend WithEvents cmd転出異動日 As System.Windows.Forms.Button
    Friend WithEvents cmd選管異動日１ As System.Windows.Forms.Button
    Friend WithEvents cmd選管異動日２ As System.Windows.Forms.Button
    Friend WithEvents cmd住基異動日 As System.Windows.Forms.Button
    Friend WithEvents txt異動先住所郵便番号２ As System.Windows.Forms.TextBox
    Friend WithEvents txt異動先自治体コード As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt異動先住所郵便番号１ As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt異動先住所２ As System.Windows.Forms.TextBox
    Friend WithEvents txt異動先住所１ As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txt現住所郵便番号２ As System.Windows.Forms.TextBox
    Friend WithEvents txt自治体コード As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt現住所郵便番号１ As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txt現住所２ As System.Windows.Forms.TextBox
    Friend WithEvents txt現住所１ As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents cbo選挙人属性 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo続柄 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo転出異動事由 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo選管異動事由１ As System.Windows.Forms.ComboBox
    Friend WithEvents cbo選管異動事由２ As System.Windows.Forms.ComboBox
    Friend WithEvents cbo住基異動事由 As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt現住所枝番 As System.Windows.Forms.TextBox
    Friend WithEvents txt現住所号 As System.Windows.Forms.TextBox
    Friend WithEvents txt現住所番地 As System.Windows.Forms.TextBox
    Friend WithEvents cbo町丁目 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo投票区 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl年齢 As System.Windows.Forms.Label
    Friend WithEvents cmd条件クリア As System.Windows.Forms.Button
    Friend WithEvents pnl住所 As System.Windows.Forms.Panel
    Friend WithEvents pnlその他２ As System.Windows.Forms.Panel
    Friend WithEvents pnl異動事由 As System.Windows.Forms.Panel
    Friend WithEvents pnl異動先 As System.Windows.Forms.Panel
    Friend WithEvents pnl基本 As System.Windows.Forms.Panel
    Friend WithEvents pnlその他１ As System.Windows.Forms.Panel
    Friend WithEvents cmd削除 As System.Windows.Forms.Button
    Friend WithEvents txt生年月日 As System.Windows.Forms.TextBox

End Class

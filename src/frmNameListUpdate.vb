Option Strict On
Option Explicit On

Partial Public Class frm名簿データ個別更新
    Inherits EturanKanri.frmベース

    ''' <summary>
    ''' Every control here is declared WithEvents, so a method whose Handles clause names the field
    ''' is attached to that control's events, and assigning a new control to the field moves those
    ''' handlers to the new one.
    ''' </summary>
    Friend WithEvents cmd更新 As System.Windows.Forms.Button
    Friend WithEvents cmd戻る As System.Windows.Forms.Button
    Friend WithEvents txt氏名漢字 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmd照合 As System.Windows.Forms.Button
    Friend WithEvents txt氏名カナ As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt世帯コード As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is a Label rather than a TextBox, so the user cannot type into it; what it shows
    ''' changes only when code sets its Text.
    ''' </summary>
    Friend WithEvents lbl性別 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt選管異動日１ As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Unlike the text fields around it, this CheckBox carries a two-state value through its
    ''' Checked property.
    ''' </summary>
    Friend WithEvents chkDV As System.Windows.Forms.CheckBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txt転出異動日 As System.Windows.Forms.TextBox
    Friend WithEvents txt選管異動日２ As System.Windows.Forms.TextBox
    Friend WithEvents txt住基異動日 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label

End Class

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning another control to one of
    ''' these fields detaches the handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents btnLockBikou As System.Windows.Forms.Button
    Friend WithEvents btnLockMemo As System.Windows.Forms.Button
    Friend WithEvents chkJKNendo2007 As System.Windows.Forms.CheckBox

    Friend WithEvents lblJKMondaiNaiyouNot As System.Windows.Forms.Label
    Friend WithEvents chkJKMondaiNaiyouNot As System.Windows.Forms.CheckBox
    Friend WithEvents lboxJKSyoubunrui As System.Windows.Forms.ListBox
    Friend WithEvents lboxJKCyubunrui As System.Windows.Forms.ListBox
    Friend WithEvents lboxJKDaibunrui As System.Windows.Forms.ListBox
    Friend WithEvents rdoBunrui As System.Windows.Forms.RadioButton
    Friend WithEvents lblMondaiNaiyouTips As System.Windows.Forms.Label
    Friend WithEvents MenuTResultExp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents btnExpResult As System.Windows.Forms.Button
    Friend WithEvents btnInpHistry As System.Windows.Forms.Button
    Friend WithEvents btnExpHistry As System.Windows.Forms.Button

#End Region

End Class

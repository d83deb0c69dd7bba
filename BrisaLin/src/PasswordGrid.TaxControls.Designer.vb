Partial Class PasswordGrid
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents _chkFinalReturnMonthTAX_2 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthTAX_3 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthTAX_4 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthTAX_5 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthTAX_6 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthTAX_7 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthTAX_8 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthTAX_9 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthTAX_10 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthTAX_11 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthTAX_12 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthTAX_1 As System.Windows.Forms.CheckBox
    Friend WithEvents _lblFinalReturnMonthTAX_0 As System.Windows.Forms.Label
    Friend WithEvents _Label13_2 As System.Windows.Forms.Label
    Friend WithEvents _Label13_1 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonthTAX_1 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonthTAX_2 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonthTAX_3 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonthTAX_4 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonthTAX_5 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonthTAX_6 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonthTAX_7 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonthTAX_8 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonthTAX_9 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonthTAX_10 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonthTAX_11 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonthTAX_12 As System.Windows.Forms.Label
    Friend WithEvents _Frame4_1 As System.Windows.Forms.GroupBox
    Friend WithEvents _Label11_1 As System.Windows.Forms.Label
    Friend WithEvents _Label12_1 As System.Windows.Forms.Label
    Friend WithEvents _fraTax_1 As System.Windows.Forms.GroupBox
    Friend WithEvents ImgUnlocked As System.Windows.Forms.PictureBox
    Friend WithEvents ImgLocked As System.Windows.Forms.PictureBox
    Friend WithEvents MnuRecalculate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuRecalculateAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSetAllFieldsEdited As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuEvenSplitThisRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuEvenSplitAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnusep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuCalculation As System.Windows.Forms.ContextMenuStrip
End Class

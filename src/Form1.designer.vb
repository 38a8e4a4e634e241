Partial Class Form1
    Inherits System.Windows.Forms.Form

    Public WithEvents _TextPN_28 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_19 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_10 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_26 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_24 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_4 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_23 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_15 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_8 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_11 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_21 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_3 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_14 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_16 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_12 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_9 As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class

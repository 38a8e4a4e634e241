' A Windows Forms form, split across partial class parts, that exposes a group box, thirty-two
' text boxes and seven labels as public fields. The constructor builds the controls, and Dispose
' releases the component container before the base form tears down.
Partial Public Class Translation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind to these controls' events, and Public lets
    ''' other code read or change them directly.
    ''' </summary>
    Public WithEvents CompFrame As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Suffixes run without gaps from 2 to 33.
    ''' </summary>
    Public WithEvents _TextPN_2 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_3 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_4 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_5 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_6 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_7 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_8 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_9 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_10 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_11 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_12 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_13 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_14 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_15 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_16 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_17 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_18 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_19 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_20 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_21 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_22 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_23 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_24 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_25 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_26 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_27 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_28 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_29 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_30 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_31 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_32 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_33 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The labels are declared from 20 down to 14. Declaration order has no effect on layout or tab
    ''' order.
    ''' </summary>
    Public WithEvents _LabelPS_20 As System.Windows.Forms.Label
    Public WithEvents _LabelPS_19 As System.Windows.Forms.Label
    Public WithEvents _LabelPS_18 As System.Windows.Forms.Label
    Public WithEvents _LabelPS_17 As System.Windows.Forms.Label
    Public WithEvents _LabelPS_16 As System.Windows.Forms.Label
    Public WithEvents _LabelPS_15 As System.Windows.Forms.Label
    Public WithEvents _LabelPS_14 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' InitializeComponent must run first, because every control field stays Nothing until it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, where managed objects must not
        ' be touched. The Nothing check covers a form with no container-owned components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This call runs unconditionally, so the base form always releases its handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

End Class

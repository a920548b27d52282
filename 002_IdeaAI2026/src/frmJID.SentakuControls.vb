' Declares this part of frmJID's radio buttons, check boxes, labels, buttons and group boxes as
' public WithEvents fields; Option Strict Off here permits late binding and implicit narrowing
' conversions.
Option Strict Off
Option Explicit On

Partial Public Class frmJID
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Because each field is WithEvents, assigning a new control moves any Handles-clause handlers
	''' onto it, and assigning Nothing detaches them.
	''' </summary>
	Public WithEvents _Optsr_13 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsr_12 As System.Windows.Forms.RadioButton
	Public WithEvents _chkS_1 As System.Windows.Forms.CheckBox
	Public WithEvents _Optsr_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsr_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsr_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsr_6 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsr_3 As System.Windows.Forms.RadioButton
	Public WithEvents _txtS_1 As System.Windows.Forms.Label
	Public WithEvents Fsr As System.Windows.Forms.GroupBox
	''' <summary>
	''' Like the _Optsr_ suffixes, the _Optsc_ suffixes skip values (0 to 4, 11, 13), so numbering
	''' them is not an unbroken range.
	''' </summary>
	Public WithEvents _Optsc_13 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsc_11 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsc_4 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsc_3 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsc_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsc_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsc_2 As System.Windows.Forms.RadioButton
	Public WithEvents _chkS_0 As System.Windows.Forms.CheckBox
	Public WithEvents _txtS_0 As System.Windows.Forms.Label
	Public WithEvents Fsc As System.Windows.Forms.GroupBox
	Public WithEvents FrameS As System.Windows.Forms.GroupBox
	''' <summary>
	''' The _Option1_ suffixes are 0, 1, 2 and 8, again with gaps.
	''' </summary>
	Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
	Public WithEvents _comSenPrn3_0 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn3_1 As System.Windows.Forms.Button
	Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_8 As System.Windows.Forms.RadioButton
	Public WithEvents _Label6_2 As System.Windows.Forms.Label
	Public WithEvents _Label6_1 As System.Windows.Forms.Label
	Public WithEvents _Label6_0 As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	''' <summary>
	''' Label1 is declared without a numeric suffix, unlike the other labels.
	''' </summary>
	Public WithEvents Label1 As System.Windows.Forms.Label
#End Region
End Class

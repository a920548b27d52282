' Builds and tears down the frmJyugyo form as a child window of the shared mdi2020 frame. The
' constructor creates the designer controls and then attaches the form to that frame and shows the
' frame. Dispose releases the designer component container before letting the base Form clean up.
Option Strict Off
Option Explicit On

Imports IdeaAI2026
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmJyugyo
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents _lblK_0 As System.Windows.Forms.Label
    Public WithEvents _lblK_1 As System.Windows.Forms.Label
    Public WithEvents _lblT_0 As System.Windows.Forms.Label
    Public WithEvents _lblC_0 As System.Windows.Forms.Label
    Public WithEvents _lblT_1 As System.Windows.Forms.Label
    Public WithEvents _lblC_1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents PicY As System.Windows.Forms.PictureBox
    Friend WithEvents PicJ As System.Windows.Forms.PictureBox
    Friend WithEvents Command12 As System.Windows.Forms.Button
    Friend WithEvents Command10 As System.Windows.Forms.Button
    Friend WithEvents Command9 As System.Windows.Forms.Button
    Friend WithEvents Command8 As System.Windows.Forms.Button
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents Command6 As System.Windows.Forms.Button
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents _Command3_4 As System.Windows.Forms.Button
    Friend WithEvents _Command3_1 As System.Windows.Forms.Button
    Friend WithEvents _Command3_3 As System.Windows.Forms.Button
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public Command3() As System.Windows.Forms.Button
    Public lblK() As System.Windows.Forms.Label

    Private Shared _instance As frmJyugyo

    Dim CCHGFlg0 As Integer
    Dim RCHGFlg0 As Integer
    Dim LCHGFlg0 As Integer
    Dim TCHGFlg0 As Integer
    Dim bakC As Integer

    ' 現在マウスオーバー中のコントロール

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        ' The form is placed inside the frame held by mdi2020.Instance, so it lives and moves
        ' within that parent window rather than as a top-level window.
        Me.MdiParent = mdi2020.Instance
        ' Only the parent frame is shown here; the child form itself stays hidden until its own
        ' Show is called.
        mdi2020.Instance.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True on an explicit Dispose call, and only then are the managed components
        ' released.
        If Disposing Then
            ' The components container stays Nothing when the designer created no components, so
            ' the check avoids a null call.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether or not Disposing is set, so the form's own resources are
        ' released in both cases.
        MyBase.Dispose(Disposing)
    End Sub
End Class

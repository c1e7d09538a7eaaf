Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MiriDex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every WithEvents field below is Nothing until InitializeComponent assigns it, so no code in
    ''' this constructor should touch a control before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Form.Dispose still runs if disposing the container
        ' throws, so the form's own resources and child controls are released either way.
        Try
            ' The disposing flag is False when the call comes from finalization, and managed
            ' objects such as the container must not be touched then; the Nothing check covers a
            ' form where no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container disposes each component that was added to it.
                components.Dispose()
            End If
        Finally
            ' The same disposing flag is passed on, so the base class takes the same
            ' managed-or-finalizer branch.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these fields' events through Handles clauses, and assigning
    ''' a new object to a field moves those handlers to it; Friend exposes the fields to the rest of
    ''' the assembly.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Nine separate ToolTip components are declared, ToolTip1 to ToolTip9, so each one can carry
    ''' its own tip text and settings for the controls it is given.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip4 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip5 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip6 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip7 As System.Windows.Forms.ToolTip
    Friend WithEvents Tab9 As TabPage
    Friend WithEvents TextBoxDescr As TextBox
    Friend WithEvents TextBoxArtist As TextBox
    Friend WithEvents TextBoxBreite As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents Label26 As Label
    ''' <summary>
    ''' A CheckBox exposes its state through Checked, and CheckedChanged is raised whenever that
    ''' state changes.
    ''' </summary>
    Friend WithEvents CheckDelOrig As CheckBox
    Friend WithEvents CheckDelWork As CheckBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents ListLanguage As ListBox
    Friend WithEvents Tab3 As TabPage
    Friend WithEvents Button39 As Button
    ''' <summary>
    ''' A TrackBar's Value always stays within its Minimum and Maximum, so code reading these bars
    ''' gets values bounded by those settings.
    ''' </summary>
    Friend WithEvents TrackGam As TrackBar
    Friend WithEvents TrackK As TrackBar
    Friend WithEvents TrackH As TrackBar
    Friend WithEvents TrackS As TrackBar
    Friend WithEvents TrackB As TrackBar
    Friend WithEvents TrackG As TrackBar
    Friend WithEvents TrackR As TrackBar
    Friend WithEvents Foto4 As PictureBox
    Friend WithEvents Tab1 As TabPage
    Friend WithEvents LabelS2 As Label
    Friend WithEvents Button10 As Button
    Friend WithEvents Foto1 As PictureBox
    Friend WithEvents Tab0 As TabPage
    Friend WithEvents TextBox15a As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents TextBox15b As TextBox
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label15a As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15b As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents LabelSV As Label
    Friend WithEvents LabelZN As Label
    Friend WithEvents LabelQN As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents Label5 As Label
    Friend WithEvents Labelc1 As Label
    Friend WithEvents CheckRight As CheckBox
    Friend WithEvents Label28 As Label
    ''' <summary>
    ''' Radio buttons in the same parent container are exclusive, so if RadioV and RadioH share one,
    ''' checking either clears the other.
    ''' </summary>
    Friend WithEvents RadioV As RadioButton
    Friend WithEvents RadioH As RadioButton
    Friend WithEvents Label15 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents LabelS3 As Label
    ''' <summary>
    ''' ToolStripStatusLabel items are not controls on their own; they appear only once they are
    ''' added to a strip's Items.
    ''' </summary>
    Friend WithEvents Status As StatusStrip
    Friend WithEvents StatusStatus As ToolStripStatusLabel
    Friend WithEvents StatusBitmap As ToolStripStatusLabel
    Friend WithEvents Tab2 As TabPage
    Friend WithEvents Foto2 As PictureBox
    Friend WithEvents Button29 As Button
    Friend WithEvents Button25 As Button
    Friend WithEvents PictureBraun As PictureBox
    Friend WithEvents TrackBraunTon As TrackBar
    Friend WithEvents TrackBraunSatt As TrackBar
    Friend WithEvents TrackBraunHell As TrackBar
    Friend WithEvents Button54 As Button
    Friend WithEvents Button15 As Button
    Friend WithEvents ToolTip8 As ToolTip
    Friend WithEvents ToolTip9 As ToolTip
    Friend WithEvents Button5 As Button
    ''' <summary>
    ''' ResizeResult is a Label that shows text, not a stored value.
    ''' </summary>
    Friend WithEvents ResizeResult As Label
End Class

' Declares part of a Windows Forms form: its labels, button, menu items, text boxes, timers and
' serial port, all as WithEvents fields so that Handles clauses can bind their events to methods
' of the form. With Option Strict Off, implicit narrowing conversions and late binding compile
' without explicit casts, and code in this class may depend on that. The only method is an empty
' handler for the DockChanged event of Picture1.
Option Strict Off
Option Explicit On

Imports System.IO.Ports
Imports System.Drawing.Imaging

Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
    ''' <summary>
    ''' Fifty-nine labels, _Label5_0 through _Label5_58, are declared in descending order. The
    ''' numeric suffix is all that tells them apart, so code that reaches a particular label must
    ''' use its exact field name. Public access lets other forms and modules read or change them
    ''' directly.
    ''' </summary>
    Public WithEvents _Label5_58 As System.Windows.Forms.Label
    Public WithEvents _Label5_57 As System.Windows.Forms.Label
    Public WithEvents _Label5_56 As System.Windows.Forms.Label
    Public WithEvents _Label5_55 As System.Windows.Forms.Label
    Public WithEvents _Label5_54 As System.Windows.Forms.Label
    Public WithEvents _Label5_53 As System.Windows.Forms.Label
    Public WithEvents _Label5_52 As System.Windows.Forms.Label
    Public WithEvents _Label5_51 As System.Windows.Forms.Label
    Public WithEvents _Label5_50 As System.Windows.Forms.Label
    Public WithEvents _Label5_49 As System.Windows.Forms.Label
    Public WithEvents _Label5_48 As System.Windows.Forms.Label
    Public WithEvents _Label5_47 As System.Windows.Forms.Label
    Public WithEvents _Label5_46 As System.Windows.Forms.Label
    Public WithEvents _Label5_45 As System.Windows.Forms.Label
    Public WithEvents _Label5_44 As System.Windows.Forms.Label
    Public WithEvents _Label5_43 As System.Windows.Forms.Label
    Public WithEvents _Label5_42 As System.Windows.Forms.Label
    Public WithEvents _Label5_41 As System.Windows.Forms.Label
    Public WithEvents _Label5_40 As System.Windows.Forms.Label
    Public WithEvents _Label5_39 As System.Windows.Forms.Label
    Public WithEvents _Label5_38 As System.Windows.Forms.Label
    Public WithEvents _Label5_37 As System.Windows.Forms.Label
    Public WithEvents _Label5_36 As System.Windows.Forms.Label
    Public WithEvents _Label5_35 As System.Windows.Forms.Label
    Public WithEvents _Label5_34 As System.Windows.Forms.Label
    Public WithEvents _Label5_33 As System.Windows.Forms.Label
    Public WithEvents _Label5_32 As System.Windows.Forms.Label
    Public WithEvents _Label5_31 As System.Windows.Forms.Label
    Public WithEvents _Label5_30 As System.Windows.Forms.Label
    Public WithEvents _Label5_29 As System.Windows.Forms.Label
    Public WithEvents _Label5_28 As System.Windows.Forms.Label
    Public WithEvents _Label5_27 As System.Windows.Forms.Label
    Public WithEvents _Label5_26 As System.Windows.Forms.Label
    Public WithEvents _Label5_25 As System.Windows.Forms.Label
    Public WithEvents _Label5_24 As System.Windows.Forms.Label
    Public WithEvents _Label5_23 As System.Windows.Forms.Label
    Public WithEvents _Label5_22 As System.Windows.Forms.Label
    Public WithEvents _Label5_21 As System.Windows.Forms.Label
    Public WithEvents _Label5_20 As System.Windows.Forms.Label
    Public WithEvents _Label5_19 As System.Windows.Forms.Label
    Public WithEvents _Label5_18 As System.Windows.Forms.Label
    Public WithEvents _Label5_17 As System.Windows.Forms.Label
    Public WithEvents _Label5_16 As System.Windows.Forms.Label
    Public WithEvents _Label5_15 As System.Windows.Forms.Label
    Public WithEvents _Label5_14 As System.Windows.Forms.Label
    Public WithEvents _Label5_13 As System.Windows.Forms.Label
    Public WithEvents _Label5_12 As System.Windows.Forms.Label
    Public WithEvents _Label5_11 As System.Windows.Forms.Label
    Public WithEvents _Label5_10 As System.Windows.Forms.Label
    Public WithEvents _Label5_9 As System.Windows.Forms.Label
    Public WithEvents _Label5_8 As System.Windows.Forms.Label
    Public WithEvents _Label5_7 As System.Windows.Forms.Label
    Public WithEvents _Label5_6 As System.Windows.Forms.Label
    Public WithEvents _Label5_5 As System.Windows.Forms.Label
    Public WithEvents _Label5_4 As System.Windows.Forms.Label
    Public WithEvents _Label5_3 As System.Windows.Forms.Label
    Public WithEvents _Label5_2 As System.Windows.Forms.Label
    Public WithEvents _Label5_1 As System.Windows.Forms.Label
    Public WithEvents _Label5_0 As System.Windows.Forms.Label
    ''' <summary>
    ''' Command14 is Public like the labels, while the menu items below are Friend and so visible
    ''' only inside this assembly.
    ''' </summary>
    Public WithEvents Command14 As System.Windows.Forms.Button
    Friend WithEvents 選択フィーダ以外非表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 個別管理高圧線データ使用ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so a handler bound to MapTimer can
    ''' update the form's controls without marshalling.
    ''' </summary>
    Friend WithEvents MapTimer As System.Windows.Forms.Timer
    Public WithEvents Frame14 As System.Windows.Forms.GroupBox
    Public WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents 地中ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GPS利用ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 現在位置表示ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 中心移動ToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' SerialPort raises DataReceived on a thread-pool thread, not the UI thread. Any handler bound
    ''' through this WithEvents field must marshal back to the form, for example with Invoke, before
    ''' it touches the labels or text boxes.
    ''' </summary>
    Friend WithEvents SerialPort1 As IO.Ports.SerialPort
    ''' <summary>
    ''' GPSTimer is a separate Windows Forms timer from MapTimer, with its own Interval and Enabled
    ''' state, so starting or stopping one has no effect on the other.
    ''' </summary>
    Friend WithEvents GPSTimer As System.Windows.Forms.Timer
#End Region

    ''' <summary>
    ''' Handles attaches this method to Picture1's DockChanged event, but the body is empty, so a
    ''' change to Picture1's Dock setting triggers no work here. Any response to docking changes
    ''' would go inside this method.
    ''' </summary>
    Private Sub Picture1_DockChanged(sender As Object, e As EventArgs) Handles Picture1.DockChanged

    End Sub
End Class

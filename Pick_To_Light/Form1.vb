' Declares the controls and shared state of the main form as one part of a designer-attributed
' partial class. Every control and component field is declared WithEvents so that handlers in the
' class can bind to it with Handles clauses. The other fields hold flags, counters, serial-port
' data and selection state, starting at their defaults until code assigns them.
Imports System.IO.Ports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TestPillRackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Prev_Btn As System.Windows.Forms.Button
    Friend WithEvents Next_Btn As System.Windows.Forms.Button
    Friend WithEvents Pill_Image As System.Windows.Forms.PictureBox
    Friend WithEvents Imprint_Txt As System.Windows.Forms.Label
    Friend WithEvents Imprint As System.Windows.Forms.Label
    Friend WithEvents Close_Btn As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Num_Days As System.Windows.Forms.Label
    Friend WithEvents Hist_Nb_Cells As System.Windows.Forms.Label
    Friend WithEvents Hist_Print_Detail As System.Windows.Forms.Label
    Friend WithEvents Print_Info_Lbl As System.Windows.Forms.Label
    Friend WithEvents Start_Date_Lbl As System.Windows.Forms.Label
    Friend WithEvents Format_Lbl As System.Windows.Forms.Label
    Friend WithEvents start_print_date As System.Windows.Forms.DateTimePicker
    Friend WithEvents CElls_Lbl As System.Windows.Forms.Label
    Friend WithEvents Printed_For_Lbl As System.Windows.Forms.Label
    Friend WithEvents Refresh_List As System.Windows.Forms.Button
    Friend WithEvents DGV_Med As System.Windows.Forms.DataGridView
    Friend WithEvents Days_Lbl As System.Windows.Forms.Label
    Friend WithEvents Tot_Meds_Lbl As System.Windows.Forms.Label
    Friend WithEvents Hist_View_Med As System.Windows.Forms.Button
    Friend WithEvents Hist_Nb_MEds As System.Windows.Forms.Label
    Friend WithEvents DGV_Patient As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' This slider comes from the XComponent.SliderBar library, so its properties and events are
    ''' those of MACTrackBar, not the standard TrackBar.
    ''' </summary>
    Friend WithEvents Fan_Speed As XComponent.SliderBar.MACTrackBar
    Friend WithEvents AdjustBrightnessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Pack_filled As System.Windows.Forms.Button
    Friend WithEvents ReportingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateRange As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Prt_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents F_LINE_Val As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Universal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LBl_Type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QM_Debug As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Medication As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MLine As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Show_Pump_Status_Btn As System.Windows.Forms.Button
    ''' <summary>
    ''' The field is declared WithEvents, so any events of BG_Flash can be handled through Handles
    ''' clauses on this field.
    ''' </summary>
    Friend WithEvents BGW As BG_Flash

    ''' <summary>
    ''' As a Public Integer, this starts at 0 and can be set from outside the form.
    ''' </summary>
    Public GB_Top_Space As Integer

    ''' <summary>
    ''' A Boolean field starts as False, so it reads False until code in the class sets it.
    ''' </summary>
    Dim Form_Loaded As Boolean

    ''' <summary>
    ''' Both counters start at 0 when the form is created.
    ''' </summary>
    Dim ByteCount As Integer
    Dim ByteSent As Integer

    Dim Blink_On As Boolean

    ''' <summary>
    ''' This field holds Nothing until an instance is assigned, and any Handles clauses on it bind
    ''' only once it is set.
    ''' </summary>
    Friend WithEvents PTL_Pump As PTL_Class

    ''' <summary>
    ''' This starts at 0 until a pump value is stored here.
    ''' </summary>
    Dim Last_Pump_Value As Integer
    ''' <summary>
    ''' The array is declared without bounds, so it stays Nothing until assigned or ReDim'd, and
    ''' indexing it before then throws.
    ''' </summary>
    Public Col_Order() As Integer
    Public Stats_Abbrev As String

    'Class used to control the RS_232 line
    Dim Port1 As SerialPort

    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until a list of names is assigned.
    ''' </summary>
    Dim Port_List() As String

    ' Current Med_Color For a Patch_ID
    Dim Med_Color As Color
    ''' <summary>
    ''' This is a String rather than a number, and it is Nothing until set.
    ''' </summary>
    Public CurPatch_No As String
End Class

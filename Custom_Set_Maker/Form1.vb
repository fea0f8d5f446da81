' Declares the state of a Windows Forms form class: references to panels, a tab control, combo
' boxes, labels, numeric spinners, data grids and their columns, scroll bars and buttons, plus
' public text constants and private fields for fonts, images, line structures, an SQLite command
' and configuration structures. Because Form1 is Partial, these declarations merge with the
' class's other parts into one type, so each member is visible to code there. Option Explicit On
' makes every variable used in this part need a declaration.
Option Explicit On
Imports System.Data.SQLite
Imports Common.Non_SQL
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.ComponentModel
Imports ZXing
Imports ZXing.Common


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets Form1's handlers bind to them through Handles
    ''' clauses; assigning a different control to one of these fields detaches those handlers from
    ''' the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents BlistAM As System.Windows.Forms.Panel
    Friend WithEvents BlistPM As System.Windows.Forms.Panel
    Friend WithEvents BlistEv As System.Windows.Forms.Panel
    Friend WithEvents BlistHT As System.Windows.Forms.Panel
    Friend WithEvents TopHdr As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents but_Add As System.Windows.Forms.Button
    Friend WithEvents tb_Text As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Texte As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cb_FontStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Txt_Style As System.Windows.Forms.Label
    Friend WithEvents Txt_Size As System.Windows.Forms.Label
    Friend WithEvents cb_FontName As System.Windows.Forms.ComboBox
    Friend WithEvents Txt_Name As System.Windows.Forms.Label
    Friend WithEvents cb_Justify As System.Windows.Forms.ComboBox
    Friend WithEvents Txt_Justify As System.Windows.Forms.Label
    Friend WithEvents cb_format As System.Windows.Forms.ComboBox
    Friend WithEvents Txt_format As System.Windows.Forms.Label
    Friend WithEvents Txt_Maxwidth As System.Windows.Forms.Label
    Friend WithEvents Txt_Locy As System.Windows.Forms.Label
    Friend WithEvents Txt_Locx As System.Windows.Forms.Label
    Friend WithEvents cbo_Info As System.Windows.Forms.ComboBox
    Friend WithEvents Txt_Info As System.Windows.Forms.Label
    Friend WithEvents but_Remove As System.Windows.Forms.Button
    Friend WithEvents ZoneHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents ButExport As System.Windows.Forms.Button
    Friend WithEvents but_Print As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents FilterName As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chk_ShowZones As System.Windows.Forms.CheckBox
    Friend WithEvents Save_Btn As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal kept between the control's Minimum and Maximum, so reads of
    ''' these spinners stay within those limits, while setting Value outside them throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents Num_Locx As System.Windows.Forms.NumericUpDown
    Friend WithEvents Num_Max_Wdth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Num_LocY As System.Windows.Forms.NumericUpDown
    Friend WithEvents Font_Nm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Font_St As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HeaderGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents HeaderGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents dgvBlist As System.Windows.Forms.DataGridView
    Friend WithEvents PrintGrid As System.Windows.Forms.DataGridView
    Friend WithEvents dgvTopHD As System.Windows.Forms.DataGridView
    Friend WithEvents Num_FontSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn61 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RightBtn As System.Windows.Forms.Button
    Friend WithEvents LeftBtn As System.Windows.Forms.Button
    Friend WithEvents HDR_Adjust As System.Windows.Forms.Button
    Friend WithEvents PRN_Gen_Default As System.Windows.Forms.Button

    ''' <summary>
    ''' A Const member is implicitly Shared, so other code can read it as Form1.Barcode_2D_Size
    ''' without an instance, and the compiler places the number directly into every expression that
    ''' uses it.
    ''' </summary>
    Public Const Barcode_2D_Size As Integer = 43
    ''' <summary>
    ''' Until assigned, Curr_Cell_Value is 0, FullName is Nothing, and the Image and Font fields are
    ''' Nothing, so code that reads them before they are set must allow for those defaults.
    ''' </summary>
    Private Curr_Cell_Value As Integer
    Private CPS_Info As CPS_Info_Struc
    Private FullName As String
    Private Patient_Photo As Image
    Private M_Line1 As M_Line_Struc
    Private M_Line2 As M_Line_Struc
    Private M_PRN_Line As M_Line_Struc
    Private F_Line As F_Line_Struc
    ''' <summary>
    ''' Each doubled quote inside the literal yields one quote character, so the value is the 11
    ''' characters of As Received wrapped in quote marks, 13 characters in all; a comparison against
    ''' the bare words without quotes will not match it.
    ''' </summary>
    Public Const As_Received_Desc As String = """As Received"""
    Public Const Custom_Desc As String = "Custom..."
    Public Const Incomplete As String = "Incomplete"
    Public Const Use_By As String = "Use by:"
    Private Facility_Info As Common.Non_SQL.Facility_Struc
    ''' <summary>
    ''' Image, like Font, implements IDisposable, so each picture held in these fields keeps its
    ''' GDI+ resources until it is disposed.
    ''' </summary>
    Private PharmLogo As Image
    Private App_Logo As Image
    ''' <summary>
    ''' Each Font object holds a GDI+ font handle until disposed, so replacing one of these fields
    ''' with a new Font without disposing the old one leaves the earlier handle alive.
    ''' </summary>
    Private ArialNarrow6Reg As Font
    Private ArialNarrow8Reg As Font
    Private ArialNarrow9Reg As Font
    Private printfont As Font

    ''' <summary>
    ''' SQLcommand is one command object kept across calls, so its CommandText and Parameters
    ''' persist from one use to the next unless reset; DBPath stays Nothing until assigned.
    ''' </summary>
    Private DBPath As String
    Private SQLcommand As SQLiteCommand

    Private Full_Config As Full_Config_Struc
    Private Config As Config_Struc
End Class

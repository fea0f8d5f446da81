' Designer half of a Windows Forms dialog that builds its controls through InitializeComponent and
' releases its component container when disposed. It also declares the dialog's shared state: two
' lists, a set of integer position fields and the checkbox columns of its grid.
Option Strict Off
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports Common_Tasks
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PrintAll_Dialog
    Inherits System.Windows.Forms.Form

    Dim PatientList As New List(Of Boolean)
    Dim FacilityList As New List(Of String)
    ''' <summary>
    ''' Module-level Integers start at zero until the dialog assigns them.
    ''' </summary>
    Dim Label_Loc, MAR_Loc, POS_Loc, MDC_Loc, MVR_Loc, RxList_Loc, Profile_Loc, _
        Prn_Sheet_Loc, MFR_Loc, CDR_Loc, MOR_Loc, POC_Loc As Integer
    Dim Loc_LastName, Loc_FirstName, Loc_Facility, Loc_Patient_ID, Loc_IDNO As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The component container is disposed only on explicit disposal, and only when the
            ' designer created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, base disposal still runs if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these columns' events.
    ''' </summary>
    Friend WithEvents POC As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents MDC As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents MVR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents RxLst As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Profile As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents PRN_Sheet As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents MFR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CDR As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class

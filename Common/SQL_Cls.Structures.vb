' Holds the data shapes the rest of SQL_Cls passes around. The connector bundles each keep one
' connection, command, reader and transaction together, so one value carries the database state
' from opening, through executing Cmd, to reading results. Each bundle's Dispose closes and
' releases what it holds. None of them implements IDisposable, so a Using block does not release
' them and the caller must call Dispose. The remaining structures, enums and delegates are plain
' records, stored setting values and progress-event signatures with no behaviour of their own.
Imports MySql.Data.MySqlClient
Imports System.Data.SQLite


Partial Public Class SQL_Cls
    Implements IDisposable
    ''' <summary>
    ''' pointer to struc structure container for SQLIte specific connection to reduce the number of collapsable options
    ''' </summary>
    Partial Public Structure SQLite_Connectors
        ''' <summary>
        ''' Normal_DB and VFA start at 1, so a default (zero) Connector_Name matches no named
        ''' member.
        ''' </summary>
        Public Enum Connector_Name
            Normal_DB = 1
            VFA = 2
        End Enum
        ''' <summary>
        ''' Rdr and Reader are one field under two names.
        ''' </summary>
        Public Property Rdr As SQLiteDataReader
            Get
                Return Reader
            End Get
            Set(value As SQLiteDataReader)
                Reader = value
            End Set
        End Property
        ''' <summary>
        ''' Trx mirrors Transaction in the same way, so assigning through either name replaces the
        ''' one stored transaction.
        ''' </summary>
        Public Property Trx As SQLiteTransaction
            Get
                Return Transaction
            End Get
            Set(value As SQLiteTransaction)
                Transaction = value
            End Set
        End Property
        ''' <summary>
        ''' Fields still point at the disposed objects afterwards, so calling Dispose again repeats
        ''' every step on them.
        ''' </summary>
        Public Sub Dispose()
            If Conn IsNot Nothing Then
                Try
                    ' Close is tried separately from Dispose, so a failing close still lets the
                    ' connection be disposed below.
                    If Conn.State = ConnectionState.Open Then Conn.Close()
                Catch ex As Exception

                End Try
            End If
            If Conn IsNot Nothing Then
                Try
                    Conn.Dispose()
                Catch ex As Exception

                End Try
            End If

            ' This call has no Try around it, so an exception here ends Dispose before the reader
            ' is released.
            If Cmd IsNot Nothing Then Cmd.Dispose()
            If Reader IsNot Nothing Then
                ' IsClosed is checked so that a reader the caller already closed is only disposed,
                ' not closed a second time.
                If Reader.IsClosed = False Then
                    Try
                        Reader.Close()
                    Catch ex As Exception

                    End Try
                End If
                Try
                    Reader.Dispose()
                Catch ex As Exception

                End Try
            End If
            Try
                ' This forces a full collection and blocks until pending finalizers finish, which
                ' makes each Dispose call costly.
                GC.Collect()
                GC.WaitForPendingFinalizers()
            Catch ex As Exception

            End Try

        End Sub
    End Structure

    ''' <summary>
    ''' pointer to struc structure container to reduce the number of collapsable options
    ''' </summary>
    Public Structure MySQL_Connectors
        Public Conn As MySqlConnection
        Public Cmd As MySqlCommand
        Public Rdr As MySqlDataReader
        Public Trx As MySqlTransaction
        ''' <summary>
        ''' Cmd is created on its own and has no Connection until one is assigned, unlike
        ''' SQL_Connectors, where Cmd comes from Conn.CreateCommand. The default structure
        ''' constructor leaves all four fields Nothing.
        ''' </summary>
        Sub New(S As Int32)
            Conn = New MySqlConnection
            Cmd = New MySqlCommand
        End Sub
        Public Sub Dispose()
            ' AndAlso skips reading State when Conn is Nothing.
            If Conn IsNot Nothing AndAlso Conn.State = ConnectionState.Open Then Conn.Close()
            If Conn IsNot Nothing Then Conn.Dispose()
            If Cmd IsNot Nothing Then Cmd.Dispose()
            ' These first four releases have no Try around them, so any exception stops the rest,
            ' including the reader cleanup.
            If Trx IsNot Nothing Then Trx.Dispose()
            If Rdr IsNot Nothing Then
                If Rdr.IsClosed = False Then
                    Try
                        Rdr.Close()
                    Catch ex As Exception

                    End Try
                End If
                Try
                    Rdr.Dispose()
                Catch ex As Exception

                End Try
            End If
        End Sub
    End Structure
    ''' <summary>
    ''' pointer to struc container to reduce the number of collapsable options. A class, so that
    ''' fields can be set through With New SQL_Connectors(1).
    ''' </summary>
    Public Class SQL_Connectors
        Public Conn As MySqlConnection
        Public Cmd As MySqlCommand
        Public Rdr As MySqlDataReader
        Public Trx As MySqlTransaction
        ''' <summary>
        ''' The enums nested in a type are distinct types. SQL_Connectors.Connector_Name and
        ''' SQLite_Connectors.Connector_Name share values but need a cast to convert between them.
        ''' </summary>
        Public Enum Connector_Types
            MySQL = 1
            SQLite = 2
        End Enum
        Public Enum SQL_Type
            MySQL_Type = 1
        End Enum
        Public Enum Connector_Name
            Normal_DB = 1
            VFA = 2
        End Enum
        ''' <summary>
        ''' Reader and Rdr are one field under two names.
        ''' </summary>
        Public Property Reader As MySqlDataReader
            Get
                Return Rdr
            End Get
            Set(value As MySqlDataReader)
                Rdr = value
            End Set
        End Property
        ''' <summary>
        ''' Transaction aliases Trx in the same way that Reader aliases Rdr.
        ''' </summary>
        Public Property Transaction As MySqlTransaction
            Get
                Return Trx
            End Get
            Set(value As MySqlTransaction)
                Trx = value
            End Set
        End Property
        ''' <summary>
        ''' S is never read. Without it (New SQL_Connectors) Conn and Cmd stay Nothing. Cmd is Conn's
        ''' command: callers run it as soon as OpenConnection2 has opened Conn.
        ''' </summary>
        Sub New(S As Int32)
            Conn = New MySqlConnection
            ' Because the command is created from Conn, a caller only has to set the connection
            ' string and open Conn before executing Cmd.
            Cmd = Conn.CreateCommand
        End Sub
        ''' <summary>
        ''' All fields stay Nothing, so Dispose skips every step until the caller assigns objects.
        ''' </summary>
        Sub New()
        End Sub
        ''' <summary>
        ''' Each release is wrapped so that one failure does not stop the others. Trx is not touched
        ''' here.
        ''' </summary>
        Public Sub Dispose()
            If Conn IsNot Nothing Then
                Try
                    If Conn.State = ConnectionState.Open Then Conn.Close()
                Catch ex As Exception

                End Try
            End If
            If Conn IsNot Nothing Then
                Try
                    Conn.Dispose()
                Catch ex As Exception

                End Try
            End If
            If Cmd IsNot Nothing Then Cmd.Dispose()
            If Rdr IsNot Nothing Then
                If Rdr.IsClosed = False Then
                    Try
                        Rdr.Close()
                    Catch ex As Exception

                    End Try
                End If
                Try
                    Rdr.Dispose()
                Catch ex As Exception

                End Try
            End If
        End Sub
    End Class
    Public Structure Img_List_Struc
        Public Cfg_ITEM As String
        Public FN As String
    End Structure
    ''' <summary>
    ''' Port is kept as text, so a caller must parse it before any numeric use.
    ''' </summary>
    Public Structure DBMS_Auth_Struc
        Public Store_ID As String
        Public Server As String
        Public Pharm_Server As String 'PHARM GROUP CONFIG
        Public Pharm_Server2 As String 'PHARM GROUP CONFIG
        Public Port As String
        Public User As String
        Public Password As String
        Public WS_ID As String
        Public New_Install As Boolean
    End Structure
    Public Structure DDL_Def_Struc
        Public Table_Name As String
        Public Col_Name As String
        Public Col_Type As String
        Public Col_Default As String
        Public Col_Length As Int32
    End Structure
    ''' <summary>
    ''' Holds Medication No and Last Given Date
    ''' </summary>
    Public Structure MEd_And_Date_Struc
        Public Med_No As Int32
        Public Last_Date As Date
    End Structure
    Public Structure SPC_Process_Struc
        Public NDC9 As String
        Public SPC As String
    End Structure

    ''' <summary>
    ''' Constructor arguments of the connector structures (the value is not read).
    ''' </summary>
    Public Enum Connector_Level
        ''' <summary>
        ''' One = 1 matches the Int32 that the connector constructors accept.
        ''' </summary>
        One = 1
    End Enum
    Public Enum Constants
        SQL = 1
    End Enum
    ''' <summary>
    ''' Report settings stored as the index of their list in the reporting configuration.
    ''' </summary>
    Public Enum SORT_Seq_Enum
        ''' <summary>
        ''' Each of these enums names only one member. Any other stored index still converts to the
        ''' enum type as an unnamed value.
        ''' </summary>
        NDC = 3
    End Enum
    Public Enum CTRL_SUBST_Enum
        NO_PRINT = 0
    End Enum
    Public Enum CtrlDrug_CSA_Level_Enum
        Schedule_4 = 3
    End Enum
    Public Enum MAR_Non_Used_Line
        Both = 2
    End Enum
#Region "Events"
    Public Delegate Sub Archive_Task_DebugEventHandler(Msg As String)
    ''' <summary>
    ''' Cur and Tot let a handler compute a fraction. For example, Cur 25 with Tot 100 gives 25
    ''' percent. A Tot of zero must be guarded before dividing.
    ''' </summary>
    Public Delegate Sub Task_ProgressEventHandler(Cur As Int32, Tot As Int32)
    Public Delegate Sub Master_Drug_DB_ProgressEventHandler(iNewProgress As Int64)
    Public Delegate Sub LocalMed_Apply_Progress_ChangedEventHandler(ByVal iNewProgress As Int64)
    Public Delegate Sub Start_Config_ProgressEventHandler()
    Public Delegate Sub Config_Progress_ChangedEventHandler(ByVal iNewProgress As Int64)
    Public Delegate Sub Reformat_Progress_ChangedEventHandler(ByVal iNewProgress As Int64)
    ''' <summary>
    ''' Total_Recs is the record count for the named Table and Field.
    ''' </summary>
    Public Delegate Sub Reformat_Date_CountEventHandler(Total_Recs As Int64, Table As String, Field As String)
    Public Delegate Sub SplashBox_ProgressEventHandler(Pct As Int32, Msg As String)
#End Region
#Region "Change TIP to DateTimeStruc Structure"
    Public Structure Tbl_Struc
        Public DB_Name As String
        Public Tb_Name As String
        Public Engine As String
        Public Rows As Int32
    End Structure
    ''' <summary>
    ''' new standard data structrue for event log to allow compared  and modification
    ''' </summary>
    Public Structure Log_Entry
        Public idno As Int32
        Public guid As String
        Public event_log As String
        Public userid As String
        Public old_value As String
        Public new_value As String
        Public comment As String
    End Structure
#End Region
    Public Structure Master_Drug_DB_Struc
        ''' <summary>
        ''' Result reports overall success. The four counters tally how rows were handled.
        ''' </summary>
        Public Result As Boolean
        Public New_NDC As Int32
        Public Updates As Int32
        Public Deleted As Int32
        Public No_Touch As Int32
    End Structure

#Region "Force Reformat of Date Time Zone/DST Bias"
    Public Structure PRT_to_No_Struc
        Public FN As String
        Public IndexNo As Int32
    End Structure

#End Region
    Public Structure Exception_List_Struc
        Public Date_From As Date
        Public Date_To As Date
        Public IDNO As Int32
    End Structure
    Public Structure Other_Gen_Struc
        Public IDNO As Int32
        ''' <summary>
        ''' A new Other_Gen_Struc has Meds as Nothing, so the list must be created before Add is
        ''' called.
        ''' </summary>
        Public Meds As List(Of MEd_And_Date_Struc)
    End Structure
#Region "Backup and Restore Connection"


    Public Structure SNList_Data_Struc
        Public Patient As String
        Public PRTFile As String
        Public FLine As String
    End Structure
    Public Structure Presc_List_Struc
        Public LastName As String
        Public FirstName As String
        Public Title As Int32
    End Structure

#End Region
    Public Structure Deleted_Med_List_Struc
        Public IDNO As Int32
        Public RXNO As String
        Public RXName As String
    End Structure
    Public Structure Deleted_Patient_List_Struc
        Public IDNO As Int32
        Public LastName As String
        Public FirstName As String
    End Structure
    Public Structure MOR_CONVERT_Struc
        Public Config_No As Int32
        Public Repeat_DAte_Block As Boolean
        Public Date_Block_Qty As Int32
        Public Med_Date_Bloc_Qty As Int32
        Public Int_Time_Date_Bloc_Qty As Int32
    End Structure
    Public Structure IDNOS_By_Facility
        ''' <summary>
        ''' IDNOS starts as Nothing in a new structure and must be assigned a list before use.
        ''' </summary>
        Public IDNOS As List(Of Int32)
        Public Facility_ID As String
    End Structure

#Region "PRN Multi Cell"
    Public Structure PRN_Serials_Struc
        Public PRN_Drug_Name As String
        Public Serials As String
        ''' <summary>
        ''' NB_Cells is an Int32 count kept beside the Serials text.
        ''' </summary>
        Public NB_Cells As Int32
    End Structure
#End Region


#Region "eMAR Structures"
    Public Structure eMAR_Pack_Struc
        Public Pack_Data As String
        ''' <summary>
        ''' Both lists start as Nothing in a new eMAR_Pack_Struc, so each needs New List(Of String)
        ''' before items are added.
        ''' </summary>
        Public GUID_List As List(Of String)
        Public Cancel_Or_Delete_PACK_ID_List As List(Of String)
    End Structure
#End Region

End Class

' Detaches the separate-page change handlers from the MAR and MOR option controls on Form1, so
' that while they are detached, changing those controls does not run the handlers.
Imports Microsoft.Win32


Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports MySql.Data.MySqlClient
Imports System.Data.SQLite


Partial Module Main_Module


    ''' <summary>
    ''' Detaches one shared handler from eight controls; in Visual Basic, RemoveHandler on a control
    ''' without that handler attached leaves the control unchanged.
    ''' </summary>
    Sub Remove_MAR_Separate_Checkchanged_Handlers()

        RemoveHandler Form1.MAR_No_PRN.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MAR_All_PRN_Separate_Page.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MAR_Each_PRN_SeparatePage.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MAR_PRN_With_Others.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        ' The four sequence controls raise ValueChanged rather than CheckedChanged, yet feed the
        ' same handler.
        RemoveHandler Form1.MAR_Seq_Trt.ValueChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MAR_Seq_PRN.ValueChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MAR_Seq_Oth.ValueChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MAR_Seq_Meds.ValueChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged

    End Sub


    ''' <summary>
    ''' Follows the same pattern for the MOR set, detaching only CheckedChanged subscriptions from
    ''' four controls.
    ''' </summary>
    Sub Remove_MOR_Separate_Checkchanged_Handlers()

        RemoveHandler Form1.MOR_No_PRN.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MOR_All_PRN_Separate.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MOR_Each_PRN_Separate.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MOR_PRN_With_Others.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged


    End Sub


End Module

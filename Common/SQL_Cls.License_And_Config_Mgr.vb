' Reads and maintains configuration, license and translation data across the config, manual
' interface and stats databases. Each method creates its own SQL_Connectors object and opens a
' connection with OpenConnection2, skipping that database's work when the call returns False. At
' the end it disposes the connectors and passes its start time to Log_Debug. Reset_Drug_Forms
' merges drug forms from several sources and rewrites them in one transaction. Apply_Translation
' moves old language codes to new ones and reloads TRANSLATE from a text file. Get_Current_License
' builds a key record with agreement acceptance and a status message, and the remaining functions
' read CFG_MGR rows.
Imports System.Security.Cryptography
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Reflection



Partial Public Class SQL_Cls
    Implements IDisposable
    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Sub Save_Credentials(Userid As String, Pwd As String, Current_Userid As String, Current_Pw As String)
        ' Nothing is written when both the user id and the password equal the current values; a
        ' change in either one rewrites both items.
        If Userid = Current_Userid And Pwd = Current_Pw Then Return
        Save_Common_Config_Element("MAIL_USERID", Userid, 0, "Y")
        Save_Common_Config_Element("MAIL_PASSWORD", Pwd, 0, "Y")
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Sub Save_Collect_Stats(Item As String, Val As Boolean)
        ' Stores the Boolean as its text form, "True" or "False", under the item name given.
        Save_Common_Config_Element(Item, Val.ToString, 0, "Y")
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------------
    Sub Create_Default_Color_Set()
        Dim S_Time As Date = Now
        Dim Connect As New SQL_Connectors(1)
        If OpenConnection2(Connect.Conn, Config_DataBase, True, False) Then
            Connect.Cmd = Connect.Conn.CreateCommand
            '---------------------
            Connect.Cmd.CommandText = "SELECT COUNT(*) FROM CMN_CONFIG WHERE ITEM = 'COLOR SET NAME' AND VALUEINT = 0"
            ' Inserts the default color set row only when no 'COLOR SET NAME' row with VALUEINT 0
            ' exists, so repeated calls add at most one row.
            If CInt(Connect.Cmd.ExecuteScalar) = 0 Then
                Connect.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) " &
                    " VALUES ('COLOR SET NAME','Default',0,'N')"
                Connect.Cmd.ExecuteNonQuery()
            End If
            Connect.Conn.Close()
        End If
        Connect.Dispose()
        Log_Debug(MethodBase.GetCurrentMethod.Name, S_Time, "")
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Sub Reset_Drug_Forms()
        ' Gathers every drug form from config rows, the manual interface FORMS table and the
        ' standard list into Str_Form. Storage is rewritten only when Reset shows that something
        ' changed or a row was in an older layout.
        Dim S_Time As Date = Now
        Dim Str() As String
        Dim Found As Boolean = False
        Dim Reset As Boolean = False
        Dim Str_Form As New List(Of Non_SQL.Drug_Forms_Struc)
        Dim Drug_Form As Non_SQL.Drug_Forms_Struc
        Dim Connect As New SQL_Connectors(1)
        If OpenConnection2(Connect.Conn, Config_DataBase, True, False) Then
            Connect.Cmd = Connect.Conn.CreateCommand
            '---------------------
            Connect.Cmd.CommandText = "SELECT VALUECHAR FROM CMN_CONFIG WHERE ITEM = 'DRUG FORM'"
            Connect.Rdr = Connect.Cmd.ExecuteReader
            While Connect.Rdr.Read
                ' Each VALUECHAR is expected as "FORM|Desc|True/False". For example, "tab|Tablet"
                ' has two parts, so it becomes Form "TAB", Desc "Tablet" and In_Pack True, and it
                ' sets Reset so the row is rewritten as "TAB|Tablet|True".
                Str = Split(CStr(Connect.Rdr(0)), "|")
                If Str.Length = 3 Then
                    Drug_Form.Form = Str(0).ToUpper.Trim
                    Drug_Form.Desc = Str(1)
                    Drug_Form.In_Pack = Str(2).Trim.ToUpper = "TRUE"
                ElseIf Str.Length = 2 Then
                    Drug_Form.Form = Str(0).ToUpper.Trim
                    Drug_Form.Desc = Str(1)
                    Drug_Form.In_Pack = True
                    Reset = True
                Else
                    ' With no separator the whole text serves as both form and description; the
                    ' description keeps its original case and spaces.
                    Drug_Form.Form = Str(0).ToUpper.Trim
                    Drug_Form.Desc = Str(0)
                    Drug_Form.In_Pack = True
                    Reset = True
                End If
                Str_Form.Add(Drug_Form)
            End While
            Connect.Rdr.Close()
            Connect.Conn.Close()
        End If
        ' FORMS rows are appended with In_Pack False and always force a rewrite; after the rewrite
        ' the FORMS table is emptied, so each of its rows is imported once.
        If DBMS_Table_Exists(Manual_Interface_DataBase, "FORMS") Then
            If OpenConnection2(Connect.Conn, Manual_Interface_DataBase, True, False) Then
                Connect.Cmd = Connect.Conn.CreateCommand
                '---------------------
                Connect.Cmd.CommandText = "SELECT DRUG_DESC, DRUG_FORM FROM FORMS "
                Connect.Rdr = Connect.Cmd.ExecuteReader
                While Connect.Rdr.Read
                    Drug_Form.Desc = Connect.Rdr(0).ToString
                    Drug_Form.Form = Connect.Rdr(1).ToString.ToUpper.Trim
                    Drug_Form.In_Pack = False
                    Str_Form.Add(Drug_Form)
                    Reset = True
                End While
                Connect.Rdr.Close()
                Connect.Conn.Close()
            End If
        End If
Not_Optimal:
        ' Only neighbouring entries with the same Form are compared; the first is kept and the
        ' later one is removed. Jumping back to Not_Optimal restarts the scan, because the For
        ' bound was fixed when the loop began and would run past the shortened list.
        For DupForm = 0 To Str_Form.Count - 2
            If Str_Form(DupForm).Form = Str_Form(DupForm + 1).Form Then
                Reset = True
                Str_Form.RemoveAt(DupForm + 1)
                GoTo Not_Optimal
            End If
        Next
        ' Every standard form must end up present with In_Pack True. Missing ones are appended
        ' with the entry at the same index of Std_Drug_Forms_Desc, so both arrays must line up.
        For Form = 0 To Cmn_NonSQL.Std_Drug_Forms.Length - 1
            Found = False
            For Curr = 0 To Str_Form.Count - 1
                If Cmn_NonSQL.Std_Drug_Forms(Form) = Str_Form(Curr).Form Then
                    Found = True
                    If Not Str_Form(Curr).In_Pack Then
                        ' Indexing the list returns a copy of the structure, so the flag is
                        ' changed on a local copy, which is put back at the same index through
                        ' RemoveAt and Insert.
                        Drug_Form = Str_Form(Curr)
                        Drug_Form.In_Pack = True
                        Str_Form.RemoveAt(Curr)
                        Str_Form.Insert(Curr, Drug_Form)
                        Reset = True
                    End If
                End If
            Next
            If Not Found Then
                Drug_Form.Form = Cmn_NonSQL.Std_Drug_Forms(Form)
                Drug_Form.Desc = Cmn_NonSQL.Std_Drug_Forms_Desc(Form)
                Drug_Form.In_Pack = True
                Str_Form.Add(Drug_Form)
                Reset = True
            End If
        Next
        ' Nothing is written when every config row already had three parts, FORMS gave no rows, no
        ' duplicates were removed and every standard form was present with In_Pack True.
        If Not Reset Then
            Connect.Dispose()
            Log_Debug(MethodBase.GetCurrentMethod.Name, S_Time, "")

            Return
        End If

        If OpenConnection2(Connect.Conn, Config_DataBase, True, False) Then
            Connect.Cmd = Connect.Conn.CreateCommand
            '---------------------
            Connect.Trx = Connect.Conn.BeginTransaction
            Connect.Cmd.Transaction = Connect.Trx
            ' The delete and the inserts are committed together.
            Connect.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM = 'DRUG FORM'"
            ' VALUEINT gets the position in Str_Form starting at 1, which keeps the merged order:
            ' config rows, then FORMS rows, then appended standard forms.
            Dim Display As Integer = 1
            Try
            Connect.Cmd.ExecuteNonQuery()
            For Form = 0 To Str_Form.Count - 1
                Connect.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) " &
                                     " VALUES ('DRUG FORM',@VALUECHAR," & Display.ToString & ",'N')"
                Connect.Cmd.Parameters.Clear()
                Connect.Cmd.Parameters.AddWithValue("@VALUECHAR", Str_Form(Form).Form.Trim.ToUpper & "|" & Str_Form(Form).Desc & "|" & Str_Form(Form).In_Pack.ToString)
                Connect.Cmd.ExecuteNonQuery()
                Display += 1
            Next
            Connect.Trx.Commit()
            Catch ex As Exception
                ' On any failure the delete and the inserts are rolled back, the connectors are
                ' disposed and the exception is rethrown, so the FORMS cleanup below does not run.
                Connect.Trx.Rollback()
                Connect.Dispose()
                Throw
            End Try
            Connect.Conn.Close()
        End If
        If DBMS_Table_Exists(Manual_Interface_DataBase, "FORMS") Then
            If OpenConnection2(Connect.Conn, Manual_Interface_DataBase, True, False) Then
                Connect.Cmd = Connect.Conn.CreateCommand
                '---------------------
                Connect.Cmd.CommandText = "DELETE FROM FORMS"
                Connect.Cmd.ExecuteNonQuery()
                Connect.Conn.Close()
            End If
        End If
        Connect.Dispose()
        Log_Debug(MethodBase.GetCurrentMethod.Name, S_Time, "")
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Sub Apply_Translation()
        ' Rewrites the 'cn:' and 'iw:' language prefixes to 'zh:' and 'he:' in config and changes
        ' the matching PATIENT language codes. It then reloads TRANSLATE from Translate.txt in the
        ' data directory when the table looks incomplete or still holds the old codes.
        Dim S_Time As Date = Now
        Dim Connect As New SQL_Connectors(1)
        Dim Reload_Translate As Boolean = False
        Dim SqlCmd As New List(Of String)
        Dim SqlVal As New List(Of String)
        If OpenConnection2(Connect.Conn, Config_DataBase, True, False) Then
            Connect.Cmd = Connect.Conn.CreateCommand
            '---------------------
            Connect.Cmd.CommandText = "SELECT VALUECHAR FROM CMN_CONFIG WHERE ITEM = 'LANGUAGE'"
            Connect.Rdr = Connect.Cmd.ExecuteReader
            While Connect.Rdr.Read
                ' The check ignores case, but Replace is case-sensitive. For each matching row,
                ' two updates are queued, one for the lowercase prefix and one for the uppercase
                ' prefix, each carrying the row's text rewritten for that case.
                If Connect.Rdr(0).ToString.ToUpper.StartsWith("CN:") Then
                    SqlCmd.Add("UPDATE CMN_CONFIG SET VALUECHAR = @VALUECHAR WHERE ITEM = 'LANGUAGE' AND VALUECHAR LIKE 'cn:%'")
                    SqlVal.Add(Connect.Rdr(0).ToString.Replace("cn:", "zh:"))
                    SqlCmd.Add("UPDATE CMN_CONFIG SET VALUECHAR = @VALUECHAR WHERE ITEM = 'LANGUAGE' AND VALUECHAR LIKE 'CN:%'")
                    SqlVal.Add(Connect.Rdr(0).ToString.Replace("CN:", "zh:"))
                End If
                If Connect.Rdr(0).ToString.ToUpper.StartsWith("IW:") Then
                    SqlCmd.Add("UPDATE CMN_CONFIG SET VALUECHAR = @VALUECHAR WHERE ITEM = 'LANGUAGE' AND VALUECHAR LIKE 'iw:%'")
                    SqlVal.Add(Connect.Rdr(0).ToString.Replace("iw:", "he:"))
                    SqlCmd.Add("UPDATE CMN_CONFIG SET VALUECHAR = @VALUECHAR WHERE ITEM = 'LANGUAGE' AND VALUECHAR LIKE 'IW:%'")
                    SqlVal.Add(Connect.Rdr(0).ToString.Replace("IW:", "he:"))
                End If
            End While
            Connect.Rdr.Close()
            ' SqlCmd and SqlVal are filled in pairs, so index Query of one belongs with the same
            ' index of the other. The updates run only after the reader is closed.
            For Query = 0 To SqlCmd.Count - 1
                Connect.Cmd.CommandText = SqlCmd(Query)
                Connect.Cmd.Parameters.Clear()
                Connect.Cmd.Parameters.AddWithValue("@VALUECHAR", SqlVal(Query))
                Connect.Cmd.ExecuteNonQuery()
            Next
            Connect.Conn.Close()
        End If
        If OpenConnection2(Connect.Conn, Manual_Interface_DataBase, True, False) Then
            Connect.Cmd = Connect.Conn.CreateCommand
            '---------------------
            Connect.Cmd.CommandText = "UPDATE PATIENT SET LANGUAGE = 'ZH' WHERE LANGUAGE = 'CN'"
            Connect.Cmd.ExecuteNonQuery()
            Connect.Cmd.CommandText = "UPDATE PATIENT SET LANGUAGE = 'HE' WHERE LANGUAGE = 'IW'"
            Connect.Cmd.ExecuteNonQuery()
            Connect.Conn.Close()
        End If
        ' A reload happens only when Translate.txt exists and TRANSLATE has fewer than 528 rows or
        ' any row with LANGUE 'cn' or 'iw'.
        If My.Computer.FileSystem.FileExists(DataDir & "\Translate.txt") Then
            If OpenConnection2(Connect.Conn, Stats_DataBase, True, False) Then
                Connect.Cmd = Connect.Conn.CreateCommand
                '---------------------
                Connect.Cmd.CommandText = "SELECT COUNT(*) FROM TRANSLATE"
                If CInt(Connect.Cmd.ExecuteScalar) < 528 Then Reload_Translate = True
                Connect.Cmd.CommandText = "SELECT COUNT(*) FROM TRANSLATE WHERE LANGUE IN ('cn','iw') "
                If CInt(Connect.Cmd.ExecuteScalar) >= 1 Then Reload_Translate = True
                Connect.Conn.Close()
            End If
        End If
        If Reload_Translate Then
            If OpenConnection2(Connect.Conn, Stats_DataBase, True, False) Then
                Connect.Cmd = Connect.Conn.CreateCommand
                '---------------------
                Connect.Trx = Connect.Conn.BeginTransaction
                Connect.Cmd.Transaction = Connect.Trx
                ' A failed delete is ignored and the transaction is committed anyway, so loading
                ' goes on over whatever rows remain.
                Connect.Cmd.CommandText = "DELETE FROM TRANSLATE"
                Try
                    Connect.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                End Try
                Connect.Trx.Commit()

                Dim TR_File As New StreamReader(DataDir & "\Translate.txt")
                While Not TR_File.EndOfStream
                    ' Each line of the file is executed as one SQL statement; a line that fails is
                    ' skipped without notice.
                    Connect.Cmd.CommandText = TR_File.ReadLine
                    Try
                        Connect.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End While
                TR_File.Close()
                TR_File.Dispose()
                Connect.Cmd.CommandText = "SELECT COUNT(*) FROM TRANSLATE"
                ' The file is deleted only when at least 500 rows are present afterwards.
                ' Otherwise it stays, and because the count is then below 528, the next call
                ' reloads again. A failed delete is ignored.
                If CInt(Connect.Cmd.ExecuteScalar) >= 500 Then
                    Try
                        My.Computer.FileSystem.DeleteFile(DataDir & "\Translate.txt")
                    Catch ex As Exception
                    End Try
                End If
                Connect.Conn.Close()
            End If
        End If
        Connect.Dispose()
        Log_Debug(MethodBase.GetCurrentMethod.Name, S_Time, "")
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------------
    Function Get_Current_License(WS_ID As String) As Non_SQL.Zentaza_Key
        ' Starts from a default key with status 'I' and the message "No License Found". Msg is
        ' rebuilt below only when it is empty after the lookups. Acceptance fields keep their
        ' defaults, including Free_Time -1, when no EULA or BAA row matches the current version.
        Dim S_Time As Date = Now
        Dim Connect As New SQL_Connectors(1)
        Dim A_Key As Non_SQL.Zentaza_Key
        A_Key.Key = ""
        A_Key.Acquired_Date = #1/1/2000#
        A_Key.Duration = 0
        A_Key.Fonctions = ""
        A_Key.Support_Type = ""
        A_Key.Location = "L"
        A_Key.Msg = "No License Found"
        A_Key.Start_Date = Today
        A_Key.Status = "I"c
        A_Key.WorkStation = WS_ID
        A_Key.EULA_Accepted = False
        A_Key.EULA_Accepted_By = ""
        A_Key.EULA_Accepted_Time = #1/1/2000#
        A_Key.EULA_Accepted_WSName = ""
        A_Key.EULA_Free_Time = -1

        A_Key.BAA_Accepted = False
        A_Key.BAA_Accepted_By = ""
        A_Key.BAA_Accepted_Time = #1/1/2000#
        A_Key.BAA_Accepted_WSName = ""
        A_Key.BAA_Free_Time = -1

        If OpenConnection2(Connect.Conn, Stats_DataBase, True, False) Then
            Connect.Cmd = Connect.Conn.CreateCommand
            '---------------------
            Connect.Cmd.CommandText = " Select LICENSE, LOCAL_USAGE, ACQ_DATE FROM LICENSE WHERE WS_ID = @WS_ID"
            Connect.Cmd.Parameters.AddWithValue("@WS_ID", WS_ID)
            Try
                ' Only the first LICENSE row for the workstation is used. Decrypt_Key returns the
                ' whole key record, after which Acquired_Date is replaced by ACQ_DATE, with a
                ' fixed fallback when that value cannot be read.
                Connect.Rdr = Connect.Cmd.ExecuteReader
                If Connect.Rdr.Read Then
                    A_Key.Key = CStr(Connect.Rdr(0))
                    A_Key = Cmn_NonSQL.Decrypt_Key(A_Key)
                    A_Key.Acquired_Date = Cmn_NonSQL.REturn_Date(Connect.Rdr(2).ToString, #12/31/2099#)
                End If
                Connect.Rdr.Close()
                ' The EULA and BAA rows read are those for the version Get_Agreement_Version
                ' reports as current, so acceptance of any other version reads as not accepted.
                Dim Current_Version As String = Get_Agreement_Version("EULA", "V", "", "")
                Connect.Cmd.CommandText = "SELECT ACCEPTED, ACCEP_BY, ACCEP_TIME, ACCEP_WSNAME, FREE_TIME FROM EULA WHERE VERSION = @VERSION"
                Connect.Cmd.Parameters.Clear()
                Connect.Cmd.Parameters.AddWithValue("@VERSION", Current_Version)
                Connect.Rdr = Connect.Cmd.ExecuteReader
                If Connect.Rdr.Read Then
                    A_Key.EULA_Accepted = Connect.Rdr(0).ToString.ToUpper.Trim = "Y"
                    A_Key.EULA_Accepted_By = Connect.Rdr(1).ToString
                    A_Key.EULA_Accepted_Time = Cmn_NonSQL.REturn_Date(Connect.Rdr(2).ToString, #12/31/2099#)
                    A_Key.EULA_Accepted_WSName = CStr(Connect.Rdr(3))
                    A_Key.EULA_Free_Time = CInt(Connect.Rdr(4))
                End If
                Connect.Rdr.Close()
                Dim Current_BAA_Version As String = Get_Agreement_Version("BAA", "V", "", "")
                Connect.Cmd.CommandText = "SELECT ACCEPTED, ACCEP_BY, ACCEP_TIME, ACCEP_WSNAME, FREE_TIME FROM BAA WHERE VERSION = @VERSION"
                Connect.Cmd.Parameters.Clear()
                Connect.Cmd.Parameters.AddWithValue("@VERSION", Current_BAA_Version)
                Connect.Rdr = Connect.Cmd.ExecuteReader
                If Connect.Rdr.Read Then
                    A_Key.BAA_Accepted = Connect.Rdr(0).ToString.ToUpper.Trim = "Y"
                    A_Key.BAA_Accepted_By = Connect.Rdr(1).ToString
                    A_Key.BAA_Accepted_Time = Cmn_NonSQL.REturn_Date(Connect.Rdr(2).ToString, #12/31/2099#)
                    A_Key.BAA_Accepted_WSName = CStr(Connect.Rdr(3))
                    A_Key.BAA_Free_Time = CInt(Connect.Rdr(4))
                End If
                Connect.Rdr.Close()

            Catch ex As Exception
                ' Any failure reports the command text of the failing step and leaves the
                ' remaining fields at their defaults or at the values already read.
                Send_Error(MethodBase.GetCurrentMethod.Name, Connect.Cmd.CommandText, ex.Message)
            End Try
            Connect.Conn.Close()
        End If
        If A_Key.Msg = "" Then
            Dim [Until] As String = ""
            Dim BB As Char
            ' Status 'E' leaves Msg empty. A key that names another workstation is marked invalid,
            ' and status 'R' gives the revoked message. Otherwise the message is built from
            ' Location and the end date.
            If A_Key.Status <> "E" Then
                If A_Key.WorkStation <> WS_ID Then
                    A_Key.Status = "I"c
                    A_Key.Msg = "License Invalid For this WorkStation.  Please Request a License from Zentaza-usa"
                ElseIf A_Key.Status = "R" Then
                    A_Key.Msg = "License Revoked.  Please Call Zentaza-USA"
                Else
                    Try


                        ' For example, Location "Q" gives "Temporary Local License Valid until "
                        ' followed by the full month name, day and year of Start_Date plus
                        ' Duration days. An unrecognised location gives no prefix.
                        Select Case A_Key.Location
                            Case "R"
                                A_Key.Msg = "Temporary "
                            Case "Q"
                                A_Key.Msg = "Temporary Local "
                            Case "L"
                                A_Key.Msg = "Local "
                            Case Else
                                A_Key.Msg = ""
                        End Select

                        [Until] = Format(A_Key.Start_Date.AddDays(A_Key.Duration), "MMMM dd yyyy")
                        A_Key.Msg += "License Valid until  "
                        ' The first character of the formatted date is uppercased for cultures
                        ' whose month names are lowercase. An out-of-range date or an empty string
                        ' lands in the Catch, which replaces the whole message.
                        BB = [Until](0)
                        BB = CChar(BB.ToString.ToUpper)
                        [Until] = BB & [Until].Substring(1, [Until].Length - 1)
                        A_Key.Msg += [Until]
                    Catch ex As Exception
                        [Until] = "???"
                        A_Key.Msg = "License Valid but could Not determine End Of Validity.  Please contact Zentaza-usa"
                    End Try
                End If
            End If
        End If
        Connect.Dispose()
        ' Mail is filled in for every outcome, after the connectors are disposed.
        A_Key.Mail = Get_WS_Mail(WS_ID)
        Log_Debug(MethodBase.GetCurrentMethod.Name, S_Time, "")
        Return A_Key
    End Function
    '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Function Get_Config_Mgr(Optional Cfg_No As Integer = -1) As Non_SQL.Cfg_Mgr_Struc
        ' Cfg_No -1 selects the row flagged DFLT_CFG 'Y', and any other value selects that
        ' CONFIG_NO. With no row or on error, the result keeps the name "MAIN CONFIG", the
        ' requested number and Cfg_Default False.
        Dim S_Time As Date = Now
        Dim Connect As New SQL_Connectors(1)
        Dim Cfg_Mgr As Non_SQL.Cfg_Mgr_Struc
        Cfg_Mgr.Cfg_Name = "MAIN CONFIG"
        Cfg_Mgr.Cfg_No = Cfg_No
        If OpenConnection2(Connect.Conn, Config_DataBase, True, False) Then
            Connect.Cmd = Connect.Conn.CreateCommand
            '-------------------------------------------------------------------------------------------------------------------------------------------------
            If Cfg_No = -1 Then
                Connect.Cmd.CommandText = "Select CONFIG_NO, NAME, DFLT_CFG FROM CFG_MGR WHERE DFLT_CFG = 'Y'"
            Else
                Connect.Cmd.CommandText = "SELECT CONFIG_NO, NAME, DFLT_CFG FROM CFG_MGR WHERE CONFIG_NO = " & Cfg_No.ToString
            End If
            Try
                Connect.Rdr = Connect.Cmd.ExecuteReader
                ' Only the first row is used when several rows are flagged as default.
                If Connect.Rdr.Read Then
                    Cfg_Mgr.Cfg_No = CInt(Connect.Rdr(0))
                    Cfg_Mgr.Cfg_Name = CStr(Connect.Rdr(1))
                    Cfg_Mgr.Cfg_Default = Connect.Rdr(2).ToString = "Y"
                End If
                Connect.Rdr.Close()
            Catch ex As Exception
                Send_Error(MethodBase.GetCurrentMethod.Name, Connect.Cmd.CommandText, ex.Message)
            End Try
            Connect.Conn.Close()
        End If
        Connect.Dispose()
        Log_Debug(MethodBase.GetCurrentMethod.Name, S_Time, "")
        Return Cfg_Mgr
    End Function
    '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Function Get_Config_List() As List(Of Non_SQL.Cfg_Mgr_Struc)
        Dim S_Time As Date = Now
        Dim Connect As New SQL_Connectors(1)
        Dim Cfg_Mgr As Non_SQL.Cfg_Mgr_Struc
        Dim All_Config = New List(Of Non_SQL.Cfg_Mgr_Struc)
        If OpenConnection2(Connect.Conn, Config_DataBase, True, False) Then
            Connect.Cmd = Connect.Conn.CreateCommand
            '------------------------------------
            Connect.Cmd.CommandText = "SELECT DISTINCT NAME, CONFIG_NO, DFLT_CFG FROM CFG_MGR"
            Connect.Rdr = Connect.Cmd.ExecuteReader
            While Connect.Rdr.Read
                Cfg_Mgr.Cfg_Default = Connect.Rdr(2).ToString = "Y"
                Cfg_Mgr.Cfg_Name = CStr(Connect.Rdr(0))
                Cfg_Mgr.Cfg_No = CInt(Connect.Rdr(1))
                All_Config.Add(Cfg_Mgr)
            End While
            Connect.Rdr.Close()
            Connect.Conn.Close()
        End If
        Connect.Dispose()
        Log_Debug(MethodBase.GetCurrentMethod.Name, S_Time, "")
        Return All_Config
    End Function
    '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Function Get_Config_No_From_Config_Name(Cfg_Name As String) As Integer
        Dim S_Time As Date = Now
        Dim Connect As New SQL_Connectors(1)
        Dim Ret_Val As Integer = -1
        If OpenConnection2(Connect.Conn, Config_DataBase, True, False) Then
            Connect.Cmd = Connect.Conn.CreateCommand
            '---------------
            Connect.Cmd.CommandText = "SELECT CONFIG_NO FROM CFG_MGR WHERE UPPER(LTRIM(RTRIM(NAME))) = @NAME"
            Connect.Cmd.Parameters.AddWithValue("@NAME", Cfg_Name.ToUpper.Trim)
            Try
                Connect.Rdr = Connect.Cmd.ExecuteReader
                If Connect.Rdr.Read Then
                    Ret_Val = CInt(Connect.Rdr(0))
                Else
                    Ret_Val = -1
                End If
                Connect.Rdr.Close()
            Catch ex As Exception
                Ret_Val = -1
            End Try
            Connect.Conn.Close()
        End If
        Connect.Dispose()
        Log_Debug(MethodBase.GetCurrentMethod.Name, S_Time, "")
        Return Ret_Val
    End Function

    '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
End Class

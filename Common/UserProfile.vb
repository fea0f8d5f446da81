''' <summary>
''' Loads a user's record and permitted function names from the security database into the shared
''' pUserProfile, checks a logon against it, and tests candidate passwords against configurable
''' rules. Authenticate_User drives the flow. It loads the profile when the logon ID changes or no
''' functions are cached, then stops early if the account is blocked. It compares the password,
''' keeps the failed-attempt count up to date through Set_Failed_Attempts, runs Conforms_To_Rules on
''' success, and finally sets Function_Authorized. Set_PW and Set_Failed_Attempts write to USERS,
''' then clear Function_List and reload the profile. Load_User_Profile looks the user up by
''' pUserProfile.Logon_User_Id, so that field must be set before it is called.
''' </summary>
Public Class UserProfile
    ''' <summary>
    ''' Holds one user's USERS row plus the outcome of the last authentication; Function_List
    ''' gathers the FUNC_NAME of every joined row.
    ''' </summary>
    Public Structure Users_Profile_Struc
        Public Function_Authorized As Boolean
        Public Authenticated As Boolean
        Public Error_Message As String
        Public User_Id As Integer
        Public Logon_User_Id As String
        Public User_Name As String
        Public Password As String
        Public Old_Password1 As String
        Public Old_Password2 As String
        Public Old_Password3 As String
        Public Old_Password4 As String
        Public Old_Password5 As String
        Public Old_Password6 As String
        Public Old_Password7 As String
        Public Old_Password8 As String
        Public Old_Password9 As String
        Public Old_Password10 As String
        Public New_Flg As String
        Public Keep_Flg As String
        Public Email_addr As String
        Public Security_ADMIN As Boolean
        Public Last_Change As Date
        Public Failed_Attempts As Integer
        Public Function_List As List(Of String)
    End Structure
    ''' <summary>
    ''' Shared state: Load_User_Profile writes it, and Authenticate_User and the setters read it
    ''' between calls, so a second user's logon replaces the first's data.
    ''' </summary>
    Public pUserProfile As Users_Profile_Struc = New Users_Profile_Struc
    Private Common As New SQL_Cls(Nothing)
    Private Cmn_NonsqL As New Non_SQL
    ''' <summary>
    ''' Init_User_Profile creates Function_List; without it, the Count check in Authenticate_User
    ''' would fail on Nothing.
    ''' </summary>
    Public Sub New()
        Init_User_Profile()
    End Sub
    ''' <summary>
    ''' The LEFT JOINs yield one row per function the user's roles grant, or a single row with a
    ''' NULL FUNC_NAME when there are none. Each row overwrites the same scalar fields of
    ''' pUserProfile and appends one name. Function_List is only appended to here, so callers that
    ''' want a fresh list clear it first, as Set_PW and Set_Failed_Attempts do.
    ''' </summary>
    Public Sub Load_User_Profile(ByRef UserProfile As Users_Profile_Struc)
        Dim sqlCons As New SQL_Cls.SQL_Connectors(1)
        ' If the connection cannot be opened, pUserProfile is left exactly as it was.
        If Common.OpenConnection2(sqlCons.Conn, SQL_Cls.SECURITY_DB, True, False) = False Then GoTo DISPOSE_EXIT
        sqlCons.Cmd = sqlCons.Conn.CreateCommand
        sqlCons.Cmd.CommandText = "SELECT DISTINCT A.USER_ID, A.LOGON_USER_ID, A.USER_NAME, A.PASSWORD, "
        sqlCons.Cmd.CommandText += "A.NEW_FLG, A.KEEP_FLG, A.EMAIL_ADDR, A.LAST_TMST, D.FUNC_NAME, "
        sqlCons.Cmd.CommandText += "A.LAST_PASSWORD1, A.LAST_PASSWORD2, A.LAST_PASSWORD3, A.LAST_PASSWORD4, "
        sqlCons.Cmd.CommandText += "A.LAST_PASSWORD5, A.LAST_PASSWORD6, A.LAST_PASSWORD7, A.LAST_PASSWORD8, "
        sqlCons.Cmd.CommandText += "A.LAST_PASSWORD9, A.LAST_PASSWORD10, A.FAILED_ATTEMPTS "
        sqlCons.Cmd.CommandText += "FROM USERS A LEFT JOIN USER_BY_ROLES B ON A.USER_ID = B.USER_ID "
        sqlCons.Cmd.CommandText += "LEFT JOIN FUNCTION_BY_ROLES C ON B.ROLE_ID = C.ROLE_ID "
        sqlCons.Cmd.CommandText += "LEFT JOIN FUNCTIONS D ON C.FUNC_ID = D.FUNC_ID "
        sqlCons.Cmd.CommandText += "WHERE A.LOGON_USER_ID = @logon_user_id "
        ' The lookup key is the field already in pUserProfile, not the parameter, so
        ' Authenticate_User assigns Logon_User_Id before calling.
        sqlCons.Cmd.Parameters.AddWithValue("@logon_user_id", pUserProfile.Logon_User_Id.ToString)

        Try
            sqlCons.Rdr = sqlCons.Cmd.ExecuteReader
            While sqlCons.Rdr.Read()
                ' If no row matches, the loop never runs and User_Id keeps the 0 set by
                ' Init_User_Profile, which Authenticate_User reads as an unknown user.
                pUserProfile.User_Id = sqlCons.Rdr.Item(0)
                pUserProfile.Logon_User_Id = sqlCons.Rdr.Item(1).ToString
                pUserProfile.User_Name = sqlCons.Rdr.Item(2).ToString
                pUserProfile.Password = sqlCons.Rdr.Item(3).ToString
                pUserProfile.New_Flg = sqlCons.Rdr.Item(4).ToString
                pUserProfile.Keep_Flg = sqlCons.Rdr.Item(5).ToString
                pUserProfile.Email_addr = sqlCons.Rdr.Item(6).ToString
                pUserProfile.Last_Change = Cmn_NonsqL.REturn_Date(sqlCons.Rdr.Item(7).ToString, #12/31/2099#)
                pUserProfile.Old_Password1 = sqlCons.Rdr.Item(9).ToString
                pUserProfile.Old_Password2 = sqlCons.Rdr.Item(10).ToString
                pUserProfile.Old_Password3 = sqlCons.Rdr.Item(11).ToString
                pUserProfile.Old_Password4 = sqlCons.Rdr.Item(12).ToString
                pUserProfile.Old_Password5 = sqlCons.Rdr.Item(13).ToString
                pUserProfile.Old_Password6 = sqlCons.Rdr.Item(14).ToString
                pUserProfile.Old_Password7 = sqlCons.Rdr.Item(15).ToString
                pUserProfile.Old_Password8 = sqlCons.Rdr.Item(16).ToString
                pUserProfile.Old_Password9 = sqlCons.Rdr.Item(17).ToString
                pUserProfile.Old_Password10 = sqlCons.Rdr.Item(18).ToString
                pUserProfile.Failed_Attempts = sqlCons.Rdr.Item(19)
                ' A NULL FUNC_NAME becomes "" through ToString, so a found user always adds at
                ' least one entry and Count is above zero afterwards.
                pUserProfile.Function_List.Add(sqlCons.Rdr.Item(8).ToString)
                ' Security_ADMIN is only ever set to True here; only Init_User_Profile sets it
                ' back to False.
                If sqlCons.Rdr.Item(8).ToString = "SECURITY" Then
                    pUserProfile.Security_ADMIN = True
                End If
            End While
            sqlCons.Rdr.Close()
        Catch e As Exception
            ' A failure part-way leaves the fields from the rows already read in place.
            MsgBox("Database Error : " + e.Message)
        End Try
        sqlCons.Conn.Close()
DISPOSE_EXIT:
        sqlCons.Dispose()
    End Sub
    ''' <summary>
    ''' Resets the authentication flags, identity, password history and rights before a different
    ''' user is loaded.
    ''' </summary>
    Private Sub Init_User_Profile()
        pUserProfile.Authenticated = False
        pUserProfile.Function_Authorized = False
        pUserProfile.Error_Message = ""
        pUserProfile.User_Id = 0
        pUserProfile.Logon_User_Id = ""
        pUserProfile.User_Name = ""
        pUserProfile.Password = ""
        pUserProfile.New_Flg = ""
        pUserProfile.Keep_Flg = ""
        pUserProfile.Email_addr = ""
        pUserProfile.Last_Change = Today
        pUserProfile.Old_Password1 = ""
        pUserProfile.Old_Password2 = ""
        pUserProfile.Old_Password3 = ""
        pUserProfile.Old_Password4 = ""
        pUserProfile.Old_Password5 = ""
        pUserProfile.Old_Password6 = ""
        pUserProfile.Old_Password7 = ""
        pUserProfile.Old_Password8 = ""
        pUserProfile.Old_Password9 = ""
        pUserProfile.Old_Password10 = ""
        pUserProfile.Security_ADMIN = False
        ' The existing list is cleared rather than replaced, so every holder of the same list
        ' instance sees it emptied.
        If pUserProfile.Function_List Is Nothing Then
            pUserProfile.Function_List = New List(Of String)
        Else
            pUserProfile.Function_List.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Results are left in pUserProfile: Authenticated, Error_Message and Function_Authorized;
    ''' callers need all three, since a correct password can still carry a rule message.
    ''' </summary>
    Public Sub Authenticate_User(user As String, pw As String, Function_Name As String, PW_Rules As Non_SQL.Common_Config_Struc)
        'If the user_id is different, then re-initialize Function List
        If pUserProfile.Function_List.Count = 0 Or pUserProfile.Logon_User_Id <> user Then
            ' An unknown user loads no rows and Count stays 0, so each attempt for that ID queries
            ' the database again; a known user is served from the cached profile.
            Init_User_Profile()
            pUserProfile.Logon_User_Id = user
            Load_User_Profile(pUserProfile)
        End If
        ' The block is checked before the password, so a blocked account is refused even with the
        ' right password. A Security_Revoke_Tries of 0 turns blocking off.
        If PW_Rules.Security_Revoke_Tries > 0 And pUserProfile.Failed_Attempts >= PW_Rules.Security_Revoke_Tries Then
            pUserProfile.Error_Message = "Userid BLOCKED.  Please contact your Security Administrator to reset your password"
            GoTo Exit_Function
        End If

        If pUserProfile.User_Id = 0 Then
            pUserProfile.Authenticated = False
            pUserProfile.Error_Message = "Invalid Userid"
        Else
            ' Example with Security_Revoke_Tries 3: Failed_Attempts 2 meets 3 - 1, so 3 is stored
            ' and the blocked message is shown; the next call stops at the check above. With 0 or
            ' 1 prior failures, the count is raised by one and the profile is reloaded.
            If pUserProfile.Password <> pw Then
                pUserProfile.Authenticated = False
                pUserProfile.Error_Message = "Invalid Password"
                If PW_Rules.Security_Revoke_Tries > 0 Then
                    If pUserProfile.Failed_Attempts >= PW_Rules.Security_Revoke_Tries - 1 Then
                        Set_Failed_Attempts(pUserProfile.User_Id, pUserProfile.Failed_Attempts + 1)
                        pUserProfile.Error_Message = "Invalid Password : Maximum number of tries reached" + vbNewLine +
                            "Userid BLOCKED.  Please contact your Security Administrator to reset your password"
                    Else
                        Set_Failed_Attempts(pUserProfile.User_Id, pUserProfile.Failed_Attempts + 1)
                        Load_User_Profile(pUserProfile)
                    End If

                End If
            Else
                pUserProfile.Authenticated = True
                ' Check_New_Userid True makes an admin-reset account (New_Flg "Y") report that its
                ' password must change, and skips the database comparison in Conforms_To_Rules.
                pUserProfile.Error_Message = Conforms_To_Rules(pw, pUserProfile, True, PW_Rules)
                ' A successful logon clears the stored failure count, and the reload brings the
                ' cached count back to 0.
                If pUserProfile.Failed_Attempts <> 0 Then
                    Set_Failed_Attempts(pUserProfile.User_Id, 0)
                    Load_User_Profile(pUserProfile)
                End If
            End If
        End If
        ' An empty function name means no function right is required. Otherwise the name must
        ' exactly match an entry in Function_List, case included. This step also runs after a
        ' wrong password.
        If Function_Name.Trim.Length = 0 Then
            pUserProfile.Function_Authorized = True
        Else
            pUserProfile.Function_Authorized = False
            For idx As Integer = 0 To pUserProfile.Function_List.Count - 1
                If pUserProfile.Function_List(idx) = Function_Name Then
                    pUserProfile.Function_Authorized = True
                End If
            Next
        End If
' Blocked users jump here, so Function_Authorized keeps its value from the previous call.
Exit_Function:
    End Sub
    ''' <summary>
    ''' Returns the message of the first rule broken, in the order of the ElseIf chain below, or ""
    ''' when every rule passes; only one problem is reported per call.
    ''' </summary>
    Public Function Conforms_To_Rules(ByVal pw As String, ByRef UserProfile As Users_Profile_Struc, Check_New_Userid As Boolean, Pw_Rules As Non_SQL.Common_Config_Struc) As String
        Dim constainsLower As Boolean = False
        Dim constainsUpper As Boolean = False
        Dim constainsSpecial As Boolean = False
        Dim constainsNumber As Boolean = False
        Dim ContainsNameParts As Boolean = False
        Dim Sum_consecutive As Integer = 0

        'Check user Type- The Zentaza Userid can skip password parameters
        If UserProfile.Logon_User_Id = "Zentaza" Or UserProfile.Logon_User_Id = "Public" Or UserProfile.Logon_User_Id = "ADMIN" Then
            Return ""
        End If

        'Check password status. If the password was reset by Admin, flg=new and can never be reused
        If UserProfile.New_Flg = "Y" And Check_New_Userid Then
            ' Only applied when Check_New_Userid is True; the later current-password lookup runs
            ' only when it is False.
            Return "New User Id must change their password."
        End If

        'Strong Password Requirement
        For idx As Integer = 0 To pw.Length - 1
            'For each character in password, check if upper letter, lower letter, number or special Char
            Dim asciValue As Integer = Asc(pw.Substring(idx, 1))
            ' Character classes by code: 65-90 is A-Z, 97-122 is a-z and 48-57 is 0-9. Anything
            ' else, including spaces and accented letters, counts as special.
            If asciValue >= 65 And asciValue <= 90 Then
                constainsUpper = True
            ElseIf asciValue >= 97 And asciValue <= 122 Then
                constainsLower = True
            ElseIf asciValue >= 48 And asciValue <= 57 Then
                constainsNumber = True
            Else
                constainsSpecial = True
            End If
        Next

        'Check Name Parts
        For idx As Integer = 0 To pw.Length - 3
            ' Compares every 3-character window of the password with every 3-character window of
            ' the user's name with spaces removed, ignoring case. For "Ann Lee" the windows are
            ' ANN, NNL, NLE and LEE, so "xLee9!" is flagged. A password or name shorter than 3
            ' characters produces no windows.
            For sidx As Integer = 0 To UserProfile.User_Name.Trim.Replace(" ", "").Length - 3
                Dim pwPart As String = pw.Substring(idx, 3).ToUpper
                Dim nmPart As String = UserProfile.User_Name.Trim.Replace(" ", "").Substring(sidx, 3).ToUpper
                If pwPart = nmPart Then
                    ContainsNameParts = True
                End If
            Next
        Next

        'Check Consecutive characters
        For idx As Integer = 0 To pw.Length - 2
            ' Finds the longest run of one repeated character, ignoring case; "aAa1" gives 3. A
            ' password shorter than 2 leaves Sum_consecutive at 0.
            Dim current_letter As String = pw.Substring(idx, 1).ToUpper
            Dim count_string As Integer = 1
            Dim sIdx2 As Integer = idx + 1
            While sIdx2 < pw.Length
                If pw.Substring(sIdx2, 1).ToUpper = current_letter Then
                    count_string += 1
                    sIdx2 += 1
                Else
                    sIdx2 = pw.Length
                End If
            End While
            If count_string > Sum_consecutive Then Sum_consecutive = count_string
        Next

        ' Length is measured after Trim, so leading and trailing spaces do not count towards
        ' Security_Chars.
        If pw.Trim.Length < Pw_Rules.Security_Chars Then
            Return "Passwords must be at least " + Pw_Rules.Security_Chars.ToString + " characters Long" 'Min length Required
        ElseIf constainsUpper = False And Pw_Rules.Security_Upper_Lower Then
            Return "Passwords contain at least 1 UpperCase character" 'Upper_Case
        ElseIf constainsLower = False And Pw_Rules.Security_Upper_Lower Then
            Return "Passwords contain at least 1 Lowercase character" 'Lower_Case
        ElseIf ContainsNameParts Then
            Return "Passwords must Not exceed any 2 consecutive letters Of the user's full name" 'First_Last_Name
        ElseIf constainsSpecial = False And Pw_Rules.Security_Sepcial_Char Then
            Return "Passwords must contain at least 1 Special character" 'Special Characters
        ElseIf constainsNumber = False And Pw_Rules.Security_Number Then
            Return "Passwords must contain at least 1 Number" 'Numbers
        ElseIf Sum_consecutive > Pw_Rules.Security_Consecutive Then
            Return "Passwords must not contain more than " + Pw_Rules.Security_Consecutive.ToString + " same consecutive characters" 'Same Consecutive Characters
        ElseIf UserProfile.Last_Change < Now.AddDays(Pw_Rules.Security_Force_PW_Change * -1) And
            Pw_Rules.Security_Force_PW_Change > 0 Then 'Check if too old
            ' Example with Security_Force_PW_Change 90: a Last_Change 100 days ago falls before
            ' Now minus 90 days and returns this message; a value of 0 disables the age check.
            Return "Passwords must be changed every " + Pw_Rules.Security_Force_PW_Change.ToString + " days" 'Password is too old
        ElseIf pw.Trim.ToUpper = UserProfile.Old_Password1.Trim.ToUpper And
            Pw_Rules.Security_No_Reuse_Cnt >= 1 Then '1 Previous password must be different 
            ' History checks ignore case and surrounding spaces, and Old_PasswordN is only
            ' compared when Security_No_Reuse_Cnt is at least N, so a count of 3 checks
            ' Old_Password1 to Old_Password3.
            Return "Password must be different than the last " + Pw_Rules.Security_No_Reuse_Cnt.ToString + " passwords used"
        ElseIf pw.Trim.ToUpper = UserProfile.Old_Password2.Trim.ToUpper And
            Pw_Rules.Security_No_Reuse_Cnt >= 2 Then '2 Previous password must be different 
            Return "Password must be different than the last " + Pw_Rules.Security_No_Reuse_Cnt.ToString + " passwords used"
        ElseIf pw.Trim.ToUpper = UserProfile.Old_Password3.Trim.ToUpper And
          Pw_Rules.Security_No_Reuse_Cnt >= 3 Then '3 Previous password must be different 
            Return "Password must be different than the last " + Pw_Rules.Security_No_Reuse_Cnt.ToString + " passwords used"
        ElseIf pw.Trim.ToUpper = UserProfile.Old_Password4.Trim.ToUpper And
          Pw_Rules.Security_No_Reuse_Cnt >= 4 Then '4 Previous password must be different 
            Return "Password must be different than the last " + Pw_Rules.Security_No_Reuse_Cnt.ToString + " passwords used"
        ElseIf pw.Trim.ToUpper = UserProfile.Old_Password5.Trim.ToUpper And
          Pw_Rules.Security_No_Reuse_Cnt >= 5 Then '5 Previous password must be different 
            Return "Password must be different than the last " + Pw_Rules.Security_No_Reuse_Cnt.ToString + " passwords used"
        ElseIf pw.Trim.ToUpper = UserProfile.Old_Password6.Trim.ToUpper And
          Pw_Rules.Security_No_Reuse_Cnt >= 6 Then '6 Previous password must be different 
            Return "Password must be different than the last " + Pw_Rules.Security_No_Reuse_Cnt.ToString + " passwords used"
        ElseIf pw.Trim.ToUpper = UserProfile.Old_Password7.Trim.ToUpper And
          Pw_Rules.Security_No_Reuse_Cnt >= 7 Then '7 Previous password must be different 
            Return "Password must be different than the last " + Pw_Rules.Security_No_Reuse_Cnt.ToString + " passwords used"
        ElseIf pw.Trim.ToUpper = UserProfile.Old_Password8.Trim.ToUpper And
          Pw_Rules.Security_No_Reuse_Cnt >= 8 Then '8 Previous password must be different 
            Return "Password must be different than the last " + Pw_Rules.Security_No_Reuse_Cnt.ToString + " passwords used"
        ElseIf pw.Trim.ToUpper = UserProfile.Old_Password9.Trim.ToUpper And
          Pw_Rules.Security_No_Reuse_Cnt >= 9 Then '9 Previous password must be different 
            Return "Password must be different than the last " + Pw_Rules.Security_No_Reuse_Cnt.ToString + " passwords used"
        ElseIf pw.Trim.ToUpper = UserProfile.Old_Password10.Trim.ToUpper And
          Pw_Rules.Security_No_Reuse_Cnt >= 10 Then '10 Previous password must be different 
            Return "Password must be different than the last " + Pw_Rules.Security_No_Reuse_Cnt.ToString + " passwords used"
        ElseIf pw.Trim.ToUpper.Contains(UserProfile.Logon_User_Id.Trim.ToUpper) Then
            ' The logon ID is matched anywhere in the password, ignoring case; an empty logon ID
            ' matches every password, because every string contains the empty string.
            Return "Password must not contain user id"
        Else
            'Check if password already used

            If Check_New_Userid = False Then
                ' Counts USERS rows whose current PASSWORD equals the untrimmed candidate for this
                ' User_Id. If the connection or query fails, Pw_cnt stays 0 and the rule passes.
                Dim sqlCons As New SQL_Cls.SQL_Connectors(1)
                Dim Pw_cnt As Integer = 0
                If Common.OpenConnection2(sqlCons.Conn, SQL_Cls.SECURITY_DB, True, False) Then
                    sqlCons.Cmd = sqlCons.Conn.CreateCommand
                    sqlCons.Cmd.CommandText = "SELECT COUNT(*) FROM USERS WHERE PASSWORD = @pw AND USER_ID = @uid"
                    sqlCons.Cmd.Parameters.AddWithValue("@pw", pw)
                    sqlCons.Cmd.Parameters.AddWithValue("@uid", UserProfile.User_Id)

                    Try
                        Pw_cnt = sqlCons.Cmd.ExecuteScalar
                    Catch ex As Exception
                        GoTo CloseDB
                    End Try
CloseDB:
                    sqlCons.Conn.Close()

                End If
                sqlCons.Dispose()
                If Pw_cnt > 0 Then
                    Return "Password must be different than the current password"
                End If
            End If

            'If all rules are respected return ""
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Shifts the ten history columns down by one, stores the new password and flag, and stamps
    ''' LAST_TMST with the current time to the minute.
    ''' </summary>
    Public Sub Set_PW(userId As Integer, pw As String, new_flg As String)
        Dim sqlCons As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(sqlCons.Conn, SQL_Cls.SECURITY_DB, True, False) Then
            sqlCons.Cmd = sqlCons.Conn.CreateCommand
            ' MySQL sets the columns left to right, so the old password moves into the history first.
            sqlCons.Cmd.CommandText = "UPDATE USERS SET "
            sqlCons.Cmd.CommandText += " LAST_PASSWORD10 = LAST_PASSWORD9, LAST_PASSWORD9 = LAST_PASSWORD8, LAST_PASSWORD8 = LAST_PASSWORD7, LAST_PASSWORD7 = LAST_PASSWORD6, "
            sqlCons.Cmd.CommandText += " LAST_PASSWORD6 = LAST_PASSWORD5, LAST_PASSWORD5 = LAST_PASSWORD4, "
            sqlCons.Cmd.CommandText += " LAST_PASSWORD4 = LAST_PASSWORD3, LAST_PASSWORD3 = LAST_PASSWORD2, LAST_PASSWORD2 = LAST_PASSWORD1, LAST_PASSWORD1 = PASSWORD, PASSWORD = @pw, NEW_FLG = @new_flg, "
            sqlCons.Cmd.CommandText += " LAST_TMST = '" + Format(Now, "yyyy-MM-dd HH:mm") + "'"
            ' userId is an Integer, so concatenating it cannot break the statement's quoting.
            sqlCons.Cmd.CommandText += " WHERE USER_ID = " + userId.ToString
            sqlCons.Cmd.Parameters.AddWithValue("@pw", pw)
            sqlCons.Cmd.Parameters.AddWithValue("@new_flg", new_flg)
            Try
                sqlCons.Cmd.ExecuteNonQuery()
                sqlCons.Conn.Close()
            Catch e As Exception
                MsgBox("Database Error : " + e.Message)
            End Try
        End If
        sqlCons.Dispose()
        ' The reload runs even when the update failed or the connection did not open, and it looks
        ' the user up by pUserProfile.Logon_User_Id, not by userId.
        pUserProfile.Function_List.Clear()
        Load_User_Profile(pUserProfile)
    End Sub

    Public Sub Set_Failed_Attempts(userId As Integer, New_Value As Integer)
        ' User IDs 0 and 1 are never written or reloaded, so user 1's failure count never grows
        ' and the block never applies to it.
        If userId > 1 Then
            Dim sqlCons As New SQL_Cls.SQL_Connectors(1)
            If Common.OpenConnection2(sqlCons.Conn, SQL_Cls.SECURITY_DB, True, False) Then
                sqlCons.Cmd = sqlCons.Conn.CreateCommand
                sqlCons.Cmd.CommandText = "UPDATE USERS "
                sqlCons.Cmd.CommandText += " SET FAILED_ATTEMPTS = " + New_Value.ToString
                sqlCons.Cmd.CommandText += " WHERE USER_ID = " + userId.ToString
                Try
                    sqlCons.Cmd.ExecuteNonQuery()
                    sqlCons.Conn.Close()
                Catch e As Exception
                    MsgBox("Database Error : " + e.Message)
                End Try
            End If
            sqlCons.Dispose()
            pUserProfile.Function_List.Clear()
            ' Reloading refreshes pUserProfile.Failed_Attempts, so the block check in
            ' Authenticate_User sees the new count on the next call.
            Load_User_Profile(pUserProfile)
        End If
    End Sub


End Class

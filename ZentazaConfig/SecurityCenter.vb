Imports MySql.Data.MySqlClient
Imports System.Text.RegularExpressions


''' <summary>
''' Maintains application users, roles and the functions each role grants, plus the password and
''' auto-logoff settings, on a tabbed form. At load, Init_Security_List copies the USERS, ROLES,
''' USER_BY_ROLES and FUNCTION_BY_ROLES tables into four in-memory lists, and each tab is then
''' refilled from those lists rather than re-queried. Each edit handler writes to the database
''' through a fresh connection and then mirrors the change into the matching list and control, so
''' the lists and tables are kept in step by hand. Settings are written to CMN_CONFIG on closing,
''' and while security is on the form will not close until some user holds the logon, configuration
''' and manage-security functions.
''' </summary>
Public Class SecurityCenter

#Region "Structures"
    ''' <summary>
    ''' One USERS row as held in Users_lst; only rows with KEEP_FLG 'N' are loaded, and a User_Id of
    ''' 0 marks a failed lookup from Get_User_Info.
    ''' </summary>
    Public Structure Users_Struc
        Dim User_Id As Integer
        Dim Logon_User_Id As String
        Dim User_Name As String
        Dim Password As String
        Dim New_Flg As String
        Dim Keep_Flg As String
        Dim Email_addr As String
        Dim Last_Tmst As String
        Dim Mod_Userid As String
    End Structure
    ''' <summary>
    ''' One ROLES row; a Keep_Flg of "Y" makes Role_LB_SelectedValueChanged lock every function box
    ''' and the modify and remove buttons for that role, and a Role_Id of 0 marks a failed lookup.
    ''' </summary>
    Public Structure Roles_Struc
        Dim Role_Id As Integer
        Dim Role_Name As String
        Dim Keep_Flg As String
        Dim Last_Tmst As String
        Dim Userid As String
    End Structure
    ''' <summary>
    ''' One user-to-role pairing carrying both names, so the user tree can be built without further
    ''' lookups; Role_Id 0 with an empty Role_Name stands for a user with no role yet, which still
    ''' yields a root node in the tree.
    ''' </summary>
    Public Structure User_By_Roles_Struc
        Dim User_Id As Integer
        Dim Logon_User_Id As String
        Dim User_Name As String
        Dim Role_Id As Integer
        Dim Role_Name As String
    End Structure
    ''' <summary>
    ''' One role-to-function grant; Func_Id 1 to 9 pairs with a fixed checkbox in both
    ''' Role_LB_SelectedValueChanged and Role_Mod_Btn_Click, so the two numberings must stay
    ''' identical.
    ''' </summary>
    Public Structure Function_By_Roles_Struc
        Dim Func_Id As Integer
        Dim Func_Name As String
        Dim Role_Id As Integer
        Dim Role_Name As String
    End Structure
#End Region

#Region "Datamember"
    ''' <summary>
    ''' Users cache, filled once at load; lookups by logon id or by user name scan it linearly.
    ''' </summary>
    Dim Users_lst As New List(Of Users_Struc)
    ''' <summary>
    ''' Roles cache, and the source for both role list boxes.
    ''' </summary>
    Dim Roles_lst As New List(Of Roles_Struc)
    ''' <summary>
    ''' One entry per user-role pair, plus a role-less placeholder per user, and the only input to
    ''' the user tree rebuild.
    ''' </summary>
    Dim User_Roles_lst As New List(Of User_By_Roles_Struc)
    ''' <summary>
    ''' Function grants per role; drives the checkboxes on the roles tab.
    ''' </summary>
    Dim Func_Roles_lst As New List(Of Function_By_Roles_Struc)
#End Region

    ''' <summary>
    ''' Assigns the role picked in Role1_LB to the user root selected in the tree. The user is found
    ''' from the node text: "Test User  (tuser)" padded to 60 splits on "(" into "Test User  " and
    ''' "tuser)…", and the trimmed first part is matched against User_Name, not the logon id. The
    ''' row is inserted first, and the list entry and child node are added only after
    ''' ExecuteNonQuery succeeds, so a database failure leaves the tree unchanged.
    ''' </summary>
    Private Sub Add_Role_Btn_Click(sender As Object, e As EventArgs) Handles Add_Role_Btn.Click
        Dim dt_string As String = Format(Date.Now, "yyyy-MM-dd HH:mm")
        Me.Msg_TB.Text = ""
        If Valid_Add_Role() = True Then
            Dim param(2) As String
            param = Split(User_TV.SelectedNode.Text, "(", , CompareMethod.Binary)
            Dim usr_cls As Users_Struc = Get_User_Info(param(0).Trim())
            Dim rol_cls As Roles_Struc = Get_Role_Info(Role1_LB.SelectedItem.ToString)
            Dim saved As Boolean = False
            ' Both lookups return a zeroed struct when nothing matches, so an id of 0 means the
            ' user or role is missing from the cached lists.
            If rol_cls.Role_Id > 0 And usr_cls.User_Id > 0 Then
                Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
                If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
                    Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
                    Sql_cls.Cmd.CommandText = "INSERT INTO USER_BY_ROLES ( USER_ID, ROLE_ID, LAST_TMST, USERID) VALUES("
                    Sql_cls.Cmd.CommandText &= usr_cls.User_Id.ToString & "," & rol_cls.Role_Id.ToString & ","
                    Sql_cls.Cmd.CommandText &= "@last_tmst,@userid)"
                    Sql_cls.Cmd.Parameters.AddWithValue("@last_tmst", dt_string)
                    Sql_cls.Cmd.Parameters.AddWithValue("@userid", usrProfile.pUserProfile.Logon_User_Id)
                    Try
                        Sql_cls.Cmd.ExecuteNonQuery()
                        saved = True
                        ' commit connection
                        Sql_cls.Conn.Close()
                    Catch ex As Exception
                        MsgBox("Database Error : " & ex.Message)
                    End Try
                End If
                Sql_cls.Dispose()
                ' Stops here when the connection could not be opened or the insert threw, keeping
                ' the cache and tree in line with the table.
                If Not saved Then Exit Sub

                Dim a As New User_By_Roles_Struc
                a.User_Id = usr_cls.User_Id
                a.Role_Id = rol_cls.Role_Id
                a.Role_Name = rol_cls.Role_Name
                a.Logon_User_Id = usr_cls.Logon_User_Id
                a.User_Name = usr_cls.User_Name
                User_Roles_lst.Add(a)
                ' The child node gets no Tag, which is how other handlers tell role nodes from
                ' user roots.
                Dim usrNode As New TreeNode(rol_cls.Role_Name.ToString())
                User_TV.SelectedNode.Nodes.Add(usrNode)
                User_TV.SelectedNode.Expand()
                Me.Msg_TB.Text = "Successfully: Role Added."
                Me.Msg_TB.ForeColor = Color.Green
            Else
                MsgBox("Error: Can't retrieve Role Id or User Id")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the name and e-mail boxes from the cache for the logon id picked; index 0 is the "
    ''' Select ..." placeholder, so the boxes are cleared instead. Clearing Userid2_TB first leaves
    ''' the create button disabled through its TextChanged handler, which lets the modify, reset and
    ''' delete buttons become active for the chosen user.
    ''' </summary>
    Private Sub ComboBox1_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedValueChanged
        Userid2_TB.Text = ""
        If ComboBox1.SelectedIndex = 0 Then
            UserName_TB.Text = ""
            Email_TB.Text = ""
            Exit Sub
        End If
        For i As Integer = 0 To Users_lst.Count - 1
            ' Only the cached id is trimmed; the combo shows ids as they were stored.
            If ComboBox1.Text = Users_lst(i).Logon_User_Id.Trim() Then
                UserName_TB.Text = Users_lst(i).User_Name
                Email_TB.Text = Users_lst(i).Email_addr
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves the settings, then closes only if security is off or the admin check passes. Me.Close
    ''' raises FormClosing, which saves and checks again, so both ways out follow the same rule.
    ''' </summary>
    Private Sub Close_Btn_Click(sender As Object, e As EventArgs) Handles Close_Btn.Click
        SaveCfg()
        If Me.Use_Security.Checked Then
            If Validate_Admin_UserId() Then
                Me.Close()
            Else
                MsgBox("You need to assign at least one user id with the Logon, Configuration and Manage Security role before leaving.", MsgBoxStyle.Information)
            End If
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates a user whose initial password is its own logon id and whose New_Flg is "Y". The new
    ''' USER_ID is the table maximum, raised to at least 100, plus one: a maximum of 57 gives 101, a
    ''' maximum of 150 gives 151. Reading the maximum and inserting are separate statements on the
    ''' same connection.
    ''' </summary>
    Private Sub Create_User_Btn_Click(sender As Object, e As EventArgs) Handles Create_User_Btn.Click
        Dim dt_string As String = Format(Date.Now, "yyyy-MM-dd HH:mm")
        If Valid_User_creation() Then
            Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
            Dim next_user_id As Integer = 0
            Dim saved As Boolean = False
            If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
                Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
                Sql_cls.Cmd.CommandText = "SELECT MAX(USER_ID) FROM USERS "
                Try
                    next_user_id = Sql_cls.Cmd.ExecuteScalar
                    ' Floors the numbering so ids created here start at 101 or above.
                    If next_user_id < 100 Then
                        next_user_id = 100
                    End If
                    next_user_id += 1
                Catch ex As Exception
                    MsgBox("Database Error : " & ex.Message)
                    Sql_cls.Dispose()
                    Exit Sub
                End Try
                ' A fresh command is created so the insert starts with an empty parameter
                ' collection.
                Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
                Sql_cls.Cmd.CommandText = "INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, PASSWORD, NEW_FLG, KEEP_FLG, EMAIL_ADDR, LAST_TMST, MOD_USERID) VALUES("
                Sql_cls.Cmd.CommandText &= next_user_id.ToString & ",@logon_user_id,"
                Sql_cls.Cmd.CommandText &= "@user_name,@password,'Y','N',"
                Sql_cls.Cmd.CommandText &= "@email_addr,@last_tmst,"
                Sql_cls.Cmd.CommandText &= "@mod_userid)"
                Sql_cls.Cmd.Parameters.AddWithValue("@logon_user_id", Me.Userid2_TB.Text)
                Sql_cls.Cmd.Parameters.AddWithValue("@user_name", Me.UserName_TB.Text)
                ' The password parameter takes the logon id text, matching the message shown after
                ' saving.
                Sql_cls.Cmd.Parameters.AddWithValue("@password", Me.Userid2_TB.Text)
                Sql_cls.Cmd.Parameters.AddWithValue("@email_addr", Me.Email_TB.Text)
                Sql_cls.Cmd.Parameters.AddWithValue("@last_tmst", dt_string)
                Sql_cls.Cmd.Parameters.AddWithValue("@mod_userid", usrProfile.pUserProfile.Logon_User_Id)
                Try
                    Sql_cls.Cmd.ExecuteNonQuery()
                    saved = True
                    ' commit connection
                    Sql_cls.Conn.Close()
                Catch ex As Exception
                    MsgBox("Database Error : " & ex.Message)
                End Try
            End If
            ' Only a successful insert reaches the cache and control updates below; otherwise the
            ' connection object is released and nothing local changes.
            If Not saved Then
                Sql_cls.Dispose()
                Exit Sub
            End If
            Dim u As New Users_Struc
            u.User_Id = next_user_id
            u.Logon_User_Id = Me.Userid2_TB.Text
            u.User_Name = Me.UserName_TB.Text
            u.Password = Me.Userid2_TB.Text
            u.Email_addr = Me.Email_TB.Text
            u.New_Flg = "Y"
            u.Keep_Flg = "N"
            u.Last_Tmst = dt_string
            u.Mod_Userid = usrProfile.pUserProfile.Logon_User_Id
            Users_lst.Add(u)
            ' Setting Sorted again places the new id in order after the " Select ..." placeholder,
            ' whose leading space sorts first.
            Me.ComboBox1.Items.Add(Me.Userid2_TB.Text)
            Me.ComboBox1.Sorted = True
            ' A role-less placeholder pairing makes the new user appear as a tree root when
            ' Load_UserRoleTab_component rebuilds the tree, even before any role is assigned.
            Dim a As New User_By_Roles_Struc
            a.User_Id = next_user_id
            a.Role_Id = 0
            a.Role_Name = ""
            a.Logon_User_Id = Me.Userid2_TB.Text
            a.User_Name = Me.UserName_TB.Text
            User_Roles_lst.Add(a)
            ' Root text must be built exactly as in Load_UserRoleTab_component, 60-character
            ' padding included, because IsTreeNodeExist matches roots by full text and the role
            ' handlers parse the name back out of it.
            Dim str As String = (u.User_Name.ToString & "  (" & u.Logon_User_Id.ToString & ")").PadRight(60)
            Dim usrNode As New TreeNode(str)
            usrNode.Tag = "ROOT"
            usrNode.ForeColor = Color.DarkBlue
            usrNode.NodeFont = New Font("Calibri", 11, FontStyle.Bold)
            Me.User_TV.Nodes.Add(usrNode)
            Me.User_TV.Sort()
            Me.Userid2_TB.Text = ""
            Me.UserName_TB.Text = ""
            Me.Email_TB.Text = ""
            Me.Msg_TB.Text = "Successfully: User Id Created. Note that the Password is the same as the Logon ID for first attempt. "
            Me.Msg_TB.ForeColor = Color.Green
            Sql_cls.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, drops the selected user from the cache and combo, removes all its
    ''' pairings, rebuilds the user tree, then deletes the USER_BY_ROLES rows before the USERS row.
    ''' The cached lists change before the database does, so a database error leaves rows the form
    ''' stops showing until the next load.
    ''' </summary>
    Private Sub Delete_User_BTN_Click(sender As Object, e As EventArgs) Handles Delete_User_BTN.Click
        If MsgBox("WARNING: All roles and permissions will be removed. Do you realy want to delete the User Id?", vbYesNo) = MsgBoxResult.Yes Then
            Dim usr_cls As New Users_Struc
            For i As Integer = 0 To Users_lst.Count - 1
                If Users_lst(i).Logon_User_Id = Me.ComboBox1.SelectedItem.ToString Then
                    usr_cls = Users_lst(i)
                    ' RemoveAt shifts later items, so the loop must exit right after the match;
                    ' the combo item removed is the one at SelectedIndex, the same logon id that
                    ' was matched.
                    Users_lst.RemoveAt(i)
                    Dim x As Integer = Me.ComboBox1.SelectedIndex
                    Me.ComboBox1.Items.RemoveAt(x)
                    Exit For
                End If
            Next
            ' RemoveAt shifts the indices under the For loop, so after each removal the scan
            ' restarts from the top through Label1; the loop ends once a full pass finds no entry
            ' for this user.
            While True
                For i2 As Integer = 0 To User_Roles_lst.Count - 1
                    If User_Roles_lst(i2).User_Id = usr_cls.User_Id Then
                        Dim u As User_By_Roles_Struc = User_Roles_lst(i2)
                        User_Roles_lst.RemoveAt(i2)
                        GoTo Label1
                    End If
                Next
                Exit While
Label1:
            End While
            ' Rebuilt now so the removed user's root disappears from the tree.
            Load_UserRoleTab_component()
            Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
            If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
                Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
                Sql_cls.Cmd.CommandText = "DELETE FROM USER_BY_ROLES "
                Sql_cls.Cmd.CommandText &= "WHERE USER_ID = " & usr_cls.User_Id.ToString
                Try
                    Sql_cls.Cmd.ExecuteNonQuery()

                Catch ex As Exception
                    MsgBox("Database Error : " & ex.Message)
                End Try
                Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
                Sql_cls.Cmd.CommandText = "DELETE FROM USERS "
                Sql_cls.Cmd.CommandText &= "WHERE USER_ID = " & usr_cls.User_Id.ToString
                Try
                    Sql_cls.Cmd.ExecuteNonQuery()
                    Sql_cls.Conn.Close()

                Catch ex As Exception
                    MsgBox("Database Error : " & ex.Message)
                End Try
            End If
            Sql_cls.Dispose()
            Me.UserName_TB.Text = ""
            Me.Email_TB.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Deletes one ROLES row by id. Each DELETE_ helper opens its own connection and only shows an
    ''' error on failure, so the caller goes on to its next step either way.
    ''' </summary>
    Private Sub DELETE_ROLE(ByRef rId As Integer)
        Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
            Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
            Sql_cls.Cmd.CommandText = "DELETE FROM ROLES "
            Sql_cls.Cmd.CommandText &= "WHERE ROLE_ID = " & rId.ToString
            Try
                Sql_cls.Cmd.ExecuteNonQuery()
                ' commit connection
                Sql_cls.Conn.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
        End If
        Sql_cls.Dispose()
    End Sub

    ''' <summary>
    ''' Removes every function grant of the role from FUNCTION_BY_ROLES; used both when deleting a
    ''' role and before rewriting its grants.
    ''' </summary>
    Private Sub DELETE_FUNC_ROLE(ByRef rId As Integer)
        Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
            Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
            Sql_cls.Cmd.CommandText = "DELETE FROM FUNCTION_BY_ROLES "
            Sql_cls.Cmd.CommandText &= "WHERE ROLE_ID = " & rId.ToString
            Try
                Sql_cls.Cmd.ExecuteNonQuery()
                ' commit connection
                Sql_cls.Conn.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
        End If
        Sql_cls.Dispose()
    End Sub

    ''' <summary>
    ''' Removes every user assignment of the role from USER_BY_ROLES.
    ''' </summary>
    Private Sub DELETE_USERS_ROLE(ByRef rId As Integer)
        Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
            Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
            Sql_cls.Cmd.CommandText = "DELETE FROM USER_BY_ROLES "
            Sql_cls.Cmd.CommandText &= "WHERE ROLE_ID = " & rId.ToString
            Try
                Sql_cls.Cmd.ExecuteNonQuery()
                ' commit connection
                Sql_cls.Conn.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
        End If
        Sql_cls.Dispose()
    End Sub

    ''' <summary>
    ''' Looks a role up by exact, case-sensitive name and returns a copy; a missing name yields
    ''' Role_Id 0 with empty strings. The scan does not stop at a match, so with duplicate names the
    ''' last entry wins; names created here are uppercase and checked for duplicates ignoring case.
    ''' </summary>
    Private Function Get_Role_Info(ByVal strName As String) As Roles_Struc
        Dim rol_cls As New Roles_Struc
        Reset_Role_Struct(rol_cls)
        For i As Integer = 0 To Roles_lst.Count - 1
            If Me.Roles_lst(i).Role_Name = strName Then
                rol_cls.Role_Id = Me.Roles_lst(i).Role_Id
                rol_cls.Role_Name = Me.Roles_lst(i).Role_Name
                rol_cls.Keep_Flg = Me.Roles_lst(i).Keep_Flg
                rol_cls.Last_Tmst = Me.Roles_lst(i).Last_Tmst
                rol_cls.Userid = Me.Roles_lst(i).Userid
            End If
        Next
        Return rol_cls
    End Function

    ''' <summary>
    ''' Looks a user up by display name rather than logon id, because callers only have the name
    ''' parsed from a tree node. The whole list is scanned and the last match wins, so two users
    ''' with the same name resolve to the later entry; no match gives User_Id 0.
    ''' </summary>
    Private Function Get_User_Info(ByVal str As String) As Users_Struc
        Dim usr_cls As New Users_Struc
        Reset_User_Struct(usr_cls)

        For i = 0 To Users_lst.Count - 1
            If Users_lst(i).User_Name = str Then
                usr_cls.User_Id = Users_lst(i).User_Id
                usr_cls.User_Name = Users_lst(i).User_Name
                usr_cls.Logon_User_Id = Users_lst(i).Logon_User_Id
                usr_cls.New_Flg = Users_lst(i).New_Flg
                usr_cls.Keep_Flg = Users_lst(i).Keep_Flg
                usr_cls.Password = Users_lst(i).Password
                usr_cls.Email_addr = Users_lst(i).Email_addr
                usr_cls.Last_Tmst = Users_lst(i).Last_Tmst
                usr_cls.Mod_Userid = Users_lst(i).Mod_Userid
            End If
        Next
        Return usr_cls
    End Function

    ''' <summary>
    ''' Loads the four caches in order over one connection; each query has its own Try, so one
    ''' failing table still lets the others load. The lists are appended to, not cleared, so this
    ''' runs once, from the Load handler.
    ''' </summary>
    Private Sub Init_Security_List()
        Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
            Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
            Sql_cls.Cmd.CommandText = "SELECT USER_ID, LOGON_USER_ID, USER_NAME, PASSWORD, NEW_FLG, LAST_TMST, "
            Sql_cls.Cmd.CommandText &= "MOD_USERID, KEEP_FLG, EMAIL_ADDR "
            Sql_cls.Cmd.CommandText &= "FROM USERS "
            ' Users flagged to be kept are left out here, so they never appear in the combo or the
            ' tree.
            Sql_cls.Cmd.CommandText &= "WHERE KEEP_FLG = 'N' "
            Try
                Sql_cls.Rdr = Sql_cls.Cmd.ExecuteReader()
                While Sql_cls.Rdr.Read
                    Dim u As New Users_Struc
                    ' Item(0) is converted implicitly to Integer.
                    u.User_Id = Sql_cls.Rdr.Item(0)
                    u.Logon_User_Id = Sql_cls.Rdr.Item(1).ToString
                    u.User_Name = Sql_cls.Rdr.Item(2).ToString
                    u.Password = Sql_cls.Rdr.Item(3).ToString
                    u.New_Flg = Sql_cls.Rdr.Item(4).ToString
                    u.Last_Tmst = Sql_cls.Rdr.Item(5).ToString
                    u.Mod_Userid = Sql_cls.Rdr.Item(6).ToString
                    u.Keep_Flg = Sql_cls.Rdr.Item(7).ToString
                    u.Email_addr = Sql_cls.Rdr.Item(8).ToString
                    Users_lst.Add(u)
                End While
                ' close rdr
                Sql_cls.Rdr.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
            ' Init roles
            Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
            Sql_cls.Cmd.CommandText = "SELECT ROLE_ID, ROLE_NAME, KEEP_FLG, LAST_TMST, USERID FROM ROLES "
            Try
                Sql_cls.Rdr = Sql_cls.Cmd.ExecuteReader()
                While Sql_cls.Rdr.Read
                    Dim r As New Roles_Struc
                    r.Role_Id = Sql_cls.Rdr.Item(0)
                    r.Role_Name = Sql_cls.Rdr.Item(1).ToString
                    r.Keep_Flg = Sql_cls.Rdr.Item(2).ToString
                    r.Last_Tmst = Sql_cls.Rdr.Item(3).ToString
                    r.Userid = Sql_cls.Rdr.Item(4).ToString
                    Roles_lst.Add(r)
                End While
                Sql_cls.Rdr.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
            ' Init User_by_roles
            Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
            ' The LEFT JOIN returns a row even for a user with no role, with NULL role columns;
            ' those become Role_Id 0 placeholders so every loaded user gets a tree root. The
            ' KEEP_FLG filter matches the users query, so the tree and combo show the same users.
            Sql_cls.Cmd.CommandText = "SELECT A.USER_ID, B.ROLE_ID, A.LOGON_USER_ID, A.USER_NAME, C.ROLE_NAME "
            Sql_cls.Cmd.CommandText &= "FROM USERS A LEFT JOIN USER_BY_ROLES B ON A.USER_ID = B.USER_ID "
            Sql_cls.Cmd.CommandText &= "LEFT JOIN ROLES C ON B.ROLE_ID = C.ROLE_ID "
            Sql_cls.Cmd.CommandText &= "WHERE A.KEEP_FLG = 'N' "
            Try
                Sql_cls.Rdr = Sql_cls.Cmd.ExecuteReader()
                While Sql_cls.Rdr.Read
                    Dim r As New User_By_Roles_Struc
                    r.User_Id = Sql_cls.Rdr.Item(0)
                    ' A NULL ROLE_ID turns into an empty string through ToString, which is how the
                    ' role-less row is detected.
                    If Sql_cls.Rdr.Item(1).ToString.Trim.Length > 0 Then
                        r.Role_Id = Sql_cls.Rdr.Item(1)
                        r.Role_Name = Sql_cls.Rdr.Item(4).ToString
                    Else
                        r.Role_Id = 0
                        r.Role_Name = ""
                    End If
                    r.Logon_User_Id = Sql_cls.Rdr.Item(2).ToString
                    r.User_Name = Sql_cls.Rdr.Item(3).ToString

                    User_Roles_lst.Add(r)
                End While
                Sql_cls.Rdr.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
            ' Init function_by_roles
            Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
            ' Loads all grants; FUNC_NAME and ROLE_NAME come from left joins, so a missing
            ' function or role gives an empty name rather than dropping the row.
            Sql_cls.Cmd.CommandText = "SELECT A.FUNC_ID, B.FUNC_NAME, A.ROLE_ID, C.ROLE_NAME "
            Sql_cls.Cmd.CommandText &= "FROM FUNCTION_BY_ROLES A LEFT JOIN FUNCTIONS B ON A.FUNC_ID = B.FUNC_ID "
            Sql_cls.Cmd.CommandText &= "LEFT JOIN ROLES C ON A.ROLE_ID = C.ROLE_ID"
            Try
                Sql_cls.Rdr = Sql_cls.Cmd.ExecuteReader()
                While Sql_cls.Rdr.Read
                    Dim r As New Function_By_Roles_Struc
                    r.Func_Id = Sql_cls.Rdr.Item(0)
                    r.Func_Name = Sql_cls.Rdr.Item(1).ToString
                    r.Role_Id = Sql_cls.Rdr.Item(2)
                    r.Role_Name = Sql_cls.Rdr.Item(3).ToString
                    Func_Roles_lst.Add(r)
                End While
                Sql_cls.Rdr.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
            ' commit connection
            Sql_cls.Conn.Close()
        End If
        Sql_cls.Dispose()
    End Sub

    ''' <summary>
    ''' Inserts a single grant stamped with the current time and the signed-in logon id;
    ''' Role_Mod_Btn_Click calls it once per checked box, each time over its own connection.
    ''' </summary>
    Private Sub INSERT_FUNC_ROLE(ByRef itm As Function_By_Roles_Struc)
        Dim dt_string As String = Format(Date.Now, "yyyy-MM-dd HH:mm")
        Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
            Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
            Sql_cls.Cmd.CommandText = "INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID, LAST_TMST, USERID) VALUES( "
            Sql_cls.Cmd.CommandText &= itm.Role_Id.ToString & "," & itm.Func_Id.ToString & ","
            Sql_cls.Cmd.CommandText &= "@last_tmst,@userid)"
            Sql_cls.Cmd.Parameters.AddWithValue("@last_tmst", dt_string)
            Sql_cls.Cmd.Parameters.AddWithValue("@userid", usrProfile.pUserProfile.Logon_User_Id)
            Try
                Sql_cls.Cmd.ExecuteNonQuery()
                ' commit connection
                Sql_cls.Conn.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
        End If
        Sql_cls.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the position of the top-level node tagged "ROOT" whose text equals strName exactly,
    ''' or -1. Only roots are searched, and every root built in this class carries that Tag.
    ''' </summary>
    Private Function IsTreeNodeExist(ByVal strName As String) As Integer
        Dim returnVal As Integer = -1
        For Each node As TreeNode In User_TV.Nodes
            If node.Tag.ToString = "ROOT" And node.Text = strName Then
                returnVal = node.Index
                Exit For
            End If
        Next
        Return returnVal
    End Function

    ''' <summary>
    ''' Refills the user combo from the cache. The placeholder has a leading space so that, once
    ''' Sorted is set, it sorts ahead of every alphanumeric logon id and stays at index 0, which the
    ''' other handlers treat as nothing selected.
    ''' </summary>
    Private Sub Load_UserTab_component()
        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Items.Add(" Select ...")
        For i As Integer = 0 To Users_lst.Count - 1
            Me.ComboBox1.Items.Add(Users_lst(i).Logon_User_Id)
        Next
        Me.ComboBox1.Sorted = True
        Me.ComboBox1.SelectedItem = " Select ..."
    End Sub

    ''' <summary>
    ''' Rebuilds the role list and the user tree from the cached lists. Sorting is off while nodes
    ''' are added so that Nodes.Count - 1 is the index of the root just appended; with sorting on,
    ''' the new node could move and role children would land under the wrong user. A user with
    ''' several pairings gets one root and several children, and placeholders with an empty
    ''' Role_Name add no child.
    ''' </summary>
    Private Sub Load_UserRoleTab_component()
        Me.Role1_LB.Items.Clear()
        For i As Integer = 0 To Roles_lst.Count - 1
            Me.Role1_LB.Items.Add(Roles_lst(i).Role_Name)
        Next
        Me.Role1_LB.Sorted = True
        Me.User_TV.Nodes.Clear()
        Me.User_TV.Sorted = False
        For i As Integer = 0 To User_Roles_lst.Count - 1
            Dim str As String = (User_Roles_lst(i).User_Name.ToString & "  (" & User_Roles_lst(i).Logon_User_Id.ToString & ")").PadRight(60)
            Dim usrIndex = IsTreeNodeExist(str)
            If usrIndex = -1 Then
                ' add Root 
                Dim usrNode As New TreeNode(str)
                usrNode.Tag = "ROOT"
                usrNode.ForeColor = Color.DarkBlue
                User_TV.Nodes.Add(usrNode)
                usrNode.NodeFont = New Font("Calibri", 11, FontStyle.Bold)
                usrIndex = User_TV.Nodes.Count - 1
            End If
            If User_Roles_lst(i).Role_Name <> "" Then
                Dim roleNode As New TreeNode(User_Roles_lst(i).Role_Name.ToString())
                ' add role nodes
                Me.User_TV.Nodes(usrIndex).Nodes.Add(roleNode)
            End If
        Next
        ' Sorted once at the end and collapsed; both action buttons are disabled because the
        ' rebuild clears any selection.
        Me.User_TV.Sorted = True
        Me.User_TV.Sort()
        Me.User_TV.CollapseAll()
        Me.Remove_BTN.Enabled = False
        Me.Add_Role_Btn.Enabled = False
    End Sub

    ''' <summary>
    ''' Refills the roles tab and clears the function checkboxes, leaving Remove_Role_Btn off until
    ''' a role is picked.
    ''' </summary>
    Private Sub Load_RoleTab_component()
        Me.Role_LB.Items.Clear()
        For i As Integer = 0 To Roles_lst.Count - 1
            Me.Role_LB.Items.Add(Roles_lst(i).Role_Name)
        Next
        Reset_Function_CB()
        Me.Role_LB.Sorted = True
        Me.New_Role_TB.Text = ""
        Me.Remove_Role_Btn.Enabled = False
    End Sub

    ''' <summary>
    ''' Creates a role with an uppercased name. The id follows the same rule as users: the ROLES
    ''' maximum, floored at 100, plus one, so a maximum of 104 gives 105. The cache, list box and
    ''' selection are updated after the database block, and the new role starts with all function
    ''' boxes cleared for the functions to be chosen.
    ''' </summary>
    Private Sub New_Role_Btn_Click(sender As Object, e As EventArgs) Handles New_Role_Btn.Click
        Dim dt_string As String = Format(Date.Now, "yyyy-MM-dd HH:mm")
        If Valid_New_Role() Then
            ' save 
            Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
            Dim next_role_id As Integer = 0
            If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
                Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
                Sql_cls.Cmd.CommandText = "SELECT MAX(ROLE_ID) FROM ROLES "
                Try
                    next_role_id = Sql_cls.Cmd.ExecuteScalar
                    If next_role_id < 100 Then
                        next_role_id = 100
                    End If
                    next_role_id += 1
                Catch ex As Exception
                    MsgBox("Database Error : " & ex.Message)
                End Try
                Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
                Sql_cls.Cmd.CommandText = "INSERT INTO ROLES (ROLE_ID, ROLE_NAME, KEEP_FLG, LAST_TMST, USERID) VALUES("
                Sql_cls.Cmd.CommandText &= next_role_id.ToString & ",@role_name,'N'"
                Sql_cls.Cmd.CommandText &= ",@last_tmst,@userid)"
                Sql_cls.Cmd.Parameters.AddWithValue("@role_name", New_Role_TB.Text.ToUpper.ToString)
                Sql_cls.Cmd.Parameters.AddWithValue("@last_tmst", dt_string)
                Sql_cls.Cmd.Parameters.AddWithValue("@userid", usrProfile.pUserProfile.Logon_User_Id)
                Try
                    Sql_cls.Cmd.ExecuteNonQuery()
                    ' commit connection
                    Sql_cls.Conn.Close()
                Catch ex As Exception
                    MsgBox("Database Error : " & ex.Message)
                End Try
                Sql_cls.Dispose()
            End If
            Dim User As New Roles_Struc
            User.Role_Id = next_role_id
            User.Role_Name = New_Role_TB.Text.ToUpper.ToString
            User.Keep_Flg = "N"
            User.Last_Tmst = dt_string
            User.Userid = usrProfile.pUserProfile.Logon_User_Id
            Roles_lst.Add(User)
            Me.Role_LB.Items.Add(New_Role_TB.Text.ToUpper.ToString)
            Me.Role_LB.Sorted = True
            ' Selecting the item raises Role_LB_SelectedValueChanged, which looks the role up in
            ' Roles_lst, so the cache must already hold it.
            Me.Role_LB.SelectedItem = New_Role_TB.Text.ToUpper.ToString
            Reset_Function_CB()
            New_Role_TB.Text = ""
            Me.Msg_TB.Text = "Successful: Role Created. Please select Functions to assign."
        End If
    End Sub

    ''' <summary>
    ''' Each tab is refilled from the cached lists whenever it is shown, which is how changes made
    ''' on one tab reach the others.
    ''' </summary>
    Private Sub Main_TabContol_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Main_TabContol.SelectedIndexChanged
        If Me.Main_TabContol.SelectedTab.Name = "USERS" Then
            Load_UserTab_component()
        ElseIf Me.Main_TabContol.SelectedTab.Name = "USER_ROLE" Then
            Load_UserRoleTab_component()
        ElseIf Me.Main_TabContol.SelectedTab.Name = "ROLES" Then
            Load_RoleTab_component()
        End If
        Me.Msg_TB.Text = ""
    End Sub

    ''' <summary>
    ''' Saves a changed name or e-mail for the selected logon id. A List(Of structure) hands out
    ''' copies, so the entry is copied, edited and put back. The cached pairings carry the user name
    ''' too and the tree shows it, so they are rewritten and the tree rebuilt.
    ''' </summary>
    Private Sub Mod_User_Btn_Click(sender As Object, e As EventArgs) Handles Mod_User_Btn.Click
        If Me.ComboBox1.SelectedIndex = 0 Then
            MsgBox("Please select a User Id.")
            Exit Sub
        End If

        For i As Integer = 0 To Users_lst.Count - 1
            If Users_lst(i).Logon_User_Id = Me.ComboBox1.SelectedItem Then
                Dim u As New Users_Struc
                u = Users_lst(i)
                ' Nothing is written when neither field differs from the cache.
                If u.User_Name <> Me.UserName_TB.Text Or u.Email_addr <> Me.Email_TB.Text Then
                    u.User_Name = Me.UserName_TB.Text
                    u.Email_addr = Me.Email_TB.Text
                    Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
                    If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
                        Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
                        Sql_cls.Cmd.CommandText = "UPDATE USERS SET USER_NAME = @user_name, "
                        Sql_cls.Cmd.CommandText &= "EMAIL_ADDR = @email_addr "
                        Sql_cls.Cmd.CommandText &= "WHERE USER_ID = " & u.User_Id.ToString
                        Sql_cls.Cmd.Parameters.AddWithValue("@user_name", Me.UserName_TB.Text)
                        Sql_cls.Cmd.Parameters.AddWithValue("@email_addr", Me.Email_TB.Text)
                        Try
                            Sql_cls.Cmd.ExecuteNonQuery()
                            ' commit connection
                            Sql_cls.Conn.Close()
                        Catch ex As Exception
                            MsgBox("Database Error : " & ex.Message)
                        End Try
                    End If
                    Sql_cls.Dispose()
                    ' Replacing the entry moves it to the end of Users_lst; the For loop keeps
                    ' going, but the moved entry no longer differs from the boxes.
                    Users_lst.RemoveAt(i)
                    Users_lst.Add(u)
                    Dim uR As New User_By_Roles_Struc
                    ' Each matching pairing is re-added with the new name and the old one removed,
                    ' then the scan restarts; the name test is what ends the loop, since rewritten
                    ' entries no longer differ from the text box.
                    While True
                        For i2 As Integer = 0 To User_Roles_lst.Count - 1
                            If User_Roles_lst(i2).User_Id = u.User_Id And User_Roles_lst(i2).User_Name <> Me.UserName_TB.Text Then
                                uR = User_Roles_lst(i2)
                                uR.User_Name = Me.UserName_TB.Text
                                User_Roles_lst.Add(uR)
                                User_Roles_lst.RemoveAt(i2)
                                GoTo Label1
                            End If
                        Next
                        Exit While
Label1:
                    End While
                    Load_UserRoleTab_component()
                    Me.Msg_TB.Text = "Successful: Changes saved."
                    Me.Msg_TB.ForeColor = Color.Green
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes the selected role from its user. The user is found from the parent node's text, as
    ''' in Add_Role_Btn_Click, and only the one USER_BY_ROLES row for that user and role is deleted.
    ''' Role nodes carry no Tag, so the first test stops only on a user root.
    ''' </summary>
    Private Sub Remove_BTN_Click(sender As Object, e As EventArgs) Handles Remove_BTN.Click
        If User_TV.SelectedNode.Tag = "ROOT" Then
            MsgBox("Please select a Role to remove.")
            Exit Sub
        End If
        Dim uNode As New TreeNode
        uNode = User_TV.SelectedNode.Parent
        Dim param(2) As String
        param = Split(uNode.Text, "(", , CompareMethod.Binary)
        Dim usr_cls As Users_Struc = Get_User_Info(param(0).Trim())
        Dim rol_cls As Roles_Struc = Get_Role_Info(User_TV.SelectedNode.Text)
        Dim saved As Boolean = False
        ' As when adding, a zero id means the name was not found in the cache, and nothing is
        ' deleted.
        If rol_cls.Role_Id > 0 And usr_cls.User_Id > 0 Then
            Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
            If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
                Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
                Sql_cls.Cmd.CommandText = "DELETE FROM USER_BY_ROLES "
                Sql_cls.Cmd.CommandText &= "WHERE USER_ID = " & usr_cls.User_Id.ToString
                Sql_cls.Cmd.CommandText &= " AND ROLE_ID = " & rol_cls.Role_Id.ToString
                Try
                    Sql_cls.Cmd.ExecuteNonQuery()
                    saved = True
                    ' commit connection
                    Sql_cls.Conn.Close()
                Catch ex As Exception
                    MsgBox("Database Error : " & ex.Message)
                End Try
            End If
            Sql_cls.Dispose()
            If Not saved Then Exit Sub
            Dim a As New User_By_Roles_Struc
            ' Removes only the first matching pairing; Valid_Add_Role keeps a role from being
            ' assigned twice under the same root.
            For i As Integer = 0 To User_Roles_lst.Count - 1
                a = User_Roles_lst(i)
                If a.User_Id = usr_cls.User_Id And a.Role_Id = rol_cls.Role_Id Then
                    User_Roles_lst.RemoveAt(i)
                    Exit For
                End If
            Next
            User_TV.SelectedNode.Remove()
            Me.Msg_TB.Text = "Successfully: Role Removed."
            Me.Msg_TB.ForeColor = Color.Green

        End If
    End Sub

    ''' <summary>
    ''' Resets the selected user's password to its logon id and sets New_Flg to "Y" in both the
    ''' cache and USERS; the cache entry is replaced and moves to the end of the list.
    ''' </summary>
    Private Sub Reset_Pw_BTN_Click(sender As Object, e As EventArgs) Handles Reset_Pw_BTN.Click
        If Me.ComboBox1.SelectedIndex = 0 Then
            MsgBox("Please select a User Id.")
            Exit Sub
        End If
        Dim u As New Users_Struc
        For i As Integer = 0 To Users_lst.Count - 1
            If Users_lst(i).Logon_User_Id = Me.ComboBox1.SelectedItem.ToString Then
                u = Users_lst(i)
                ' set password to the same as logon id 
                u.Password = Users_lst(i).Logon_User_Id
                u.New_Flg = "Y"
                Users_lst.RemoveAt(i)
                Users_lst.Add(u)
                Exit For
            End If
        Next

        Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
            Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
            ' The same statement shifts the stored password history down one slot and zeroes
            ' FAILED_ATTEMPTS. Slots are assigned from the highest down, so each reads its
            ' neighbour before that neighbour is overwritten, and the old tenth value is dropped.
            Sql_cls.Cmd.CommandText = " UPDATE USERS SET PASSWORD = @password, NEW_FLG = 'Y', "
            Sql_cls.Cmd.CommandText &= " LAST_PASSWORD10 = LAST_PASSWORD9, LAST_PASSWORD9 = LAST_PASSWORD8, LAST_PASSWORD8 = LAST_PASSWORD7, LAST_PASSWORD7 = LAST_PASSWORD6, "
            Sql_cls.Cmd.CommandText &= " LAST_PASSWORD6 = LAST_PASSWORD5, LAST_PASSWORD5 = LAST_PASSWORD4, "
            Sql_cls.Cmd.CommandText &= " LAST_PASSWORD4 = LAST_PASSWORD3, LAST_PASSWORD3 = LAST_PASSWORD2, LAST_PASSWORD2 = LAST_PASSWORD1, LAST_PASSWORD1 = PASSWORD, "
            Sql_cls.Cmd.CommandText &= " LAST_TMST = @last_tmst,"
            Sql_cls.Cmd.CommandText &= " FAILED_ATTEMPTS = 0"
            Sql_cls.Cmd.CommandText &= " WHERE USER_ID = " & u.User_Id.ToString
            Sql_cls.Cmd.Parameters.AddWithValue("@password", u.Password.ToString)
            Sql_cls.Cmd.Parameters.AddWithValue("@last_tmst", Format(Now(), "yyyy-MM-dd HH:mm"))
            Try
                Sql_cls.Cmd.ExecuteNonQuery()
                Msg_TB.Text = "Successfull PASSWORD Reset."
                Msg_TB.ForeColor = Color.Green
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
            Sql_cls.Conn.Close()
        End If
        Sql_cls.Dispose()
    End Sub

    ''' <summary>
    ''' Sets every Roles_Struc field to 0 or an empty string, so a failed lookup returns strings
    ''' that can be compared without Nothing checks.
    ''' </summary>
    Private Sub Reset_Role_Struct(ByRef s As Roles_Struc)
        s.Role_Id = 0
        s.Role_Name = ""
        s.Keep_Flg = ""
        s.Last_Tmst = ""
        s.Userid = ""
    End Sub

    ''' <summary>
    ''' Zeroes the id and empties the listed strings, so callers can test User_Id for 0 after a
    ''' failed lookup.
    ''' </summary>
    Private Sub Reset_User_Struct(ByRef s As Users_Struc)
        s.User_Id = 0
        s.User_Name = ""
        s.Logon_User_Id = ""
        s.New_Flg = ""
        s.Password = ""
        s.Last_Tmst = ""
        s.Mod_Userid = ""
    End Sub

    ''' <summary>
    ''' Clears highlighting on roots and their direct children before a new selection is coloured;
    ''' two levels is the whole depth of this tree.
    ''' </summary>
    Private Sub Refresh_Treeview_BackColor(ByRef TV As TreeView)
        For Each nodes As TreeNode In TV.Nodes
            If nodes.Tag = "ROOT" Then
                nodes.BackColor = Color.White
                For Each node As TreeNode In nodes.Nodes
                    node.BackColor = Color.White
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the functions of the role just selected: boxes are cleared and re-enabled, then each
    ''' cached grant checks the box for its Func_Id. Custom_Set_CB stays disabled for every role,
    ''' and a role with Keep_Flg "Y" has all boxes and both buttons disabled so it cannot be changed
    ''' or removed here.
    ''' </summary>
    Private Sub Role_LB_SelectedValueChanged(sender As Object, e As EventArgs) Handles Role_LB.SelectedValueChanged
        Reset_Function_CB()
        Dim r As Roles_Struc = Get_Role_Info(Role_LB.SelectedItem)
        For i As Integer = 0 To Func_Roles_lst.Count - 1
            If Func_Roles_lst(i).Role_Id = r.Role_Id Then
                ' This numbering must match the ids written by Role_Mod_Btn_Click; an id outside 1
                ' to 9 checks no box.
                Select Case Func_Roles_lst(i).Func_Id
                    Case 1
                        Me.Logon_CB.Checked = True
                    Case 2
                        Me.Reprint_CB.Checked = True
                    Case 3
                        Me.MI_CB.Checked = True
                    Case 4
                        Me.Med_Info_CB.Checked = True
                    Case 5
                        Me.Cfg_CB.Checked = True
                    Case 6
                        Me.Security_CB.Checked = True
                    Case 7
                        Me.Custom_Set_CB.Checked = True
                    Case 8
                        Me.Report_CB.Checked = True
                    Case 9
                        Me.Restore_CB.Checked = True
                End Select
            End If
        Next
        Me.Custom_Set_CB.Enabled = False
        If r.Keep_Flg = "Y" Then
            Me.Logon_CB.Enabled = False
            Me.Reprint_CB.Enabled = False
            Me.MI_CB.Enabled = False
            Me.Med_Info_CB.Enabled = False
            Me.Cfg_CB.Enabled = False
            Me.Security_CB.Enabled = False
            Me.Report_CB.Enabled = False
            Me.Role_Mod_Btn.Enabled = False
            Me.Remove_Role_Btn.Enabled = False
            Me.Restore_CB.Enabled = False
        Else
            Me.Remove_Role_Btn.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Unchecks all nine function boxes and enables all but Custom_Set_CB; it also re-enables
    ''' Role_Mod_Btn, which a kept role may have disabled.
    ''' </summary>
    Private Sub Reset_Function_CB()
        Me.Logon_CB.Checked = False
        Me.Med_Info_CB.Checked = False
        Me.Reprint_CB.Checked = False
        Me.MI_CB.Checked = False
        Me.Cfg_CB.Checked = False
        Me.Security_CB.Checked = False
        Me.Custom_Set_CB.Checked = False
        Me.Report_CB.Checked = False
        Me.Restore_CB.Checked = False
        Me.Logon_CB.Enabled = True
        Me.Med_Info_CB.Enabled = True
        Me.Reprint_CB.Enabled = True
        Me.MI_CB.Enabled = True
        Me.Cfg_CB.Enabled = True
        Me.Security_CB.Enabled = True
        Me.Custom_Set_CB.Enabled = False
        Me.Report_CB.Enabled = True
        Me.Restore_CB.Enabled = True
        Me.Role_Mod_Btn.Enabled = True
    End Sub

    ''' <summary>
    ''' After confirmation, deletes a role in three steps, each database delete followed by the
    ''' matching cache cleanup: function grants, the role itself, then user assignments. Every step
    ''' runs even if an earlier database call failed, since the helpers only show an error. Both
    ''' list boxes drop the name afterwards.
    ''' </summary>
    Private Sub Remove_Role_Btn_Click(sender As Object, e As EventArgs) Handles Remove_Role_Btn.Click
        If Me.Role_LB.SelectedIndex >= 0 Then
            If MsgBox("WARNING: All User Id with this role will be affected. Do you want to continue?", vbYesNo) = MsgBoxResult.Yes Then
                Dim r As Roles_Struc = Get_Role_Info(Me.Role_LB.SelectedItem.ToString)
                DELETE_FUNC_ROLE(r.Role_Id)
                ' Restarts the scan after each RemoveAt so shifted indices are not skipped; ends
                ' when a pass finds no grant for the role.
                While True
                    For i As Integer = 0 To Func_Roles_lst.Count - 1
                        If Func_Roles_lst(i).Role_Id = r.Role_Id Then
                            Func_Roles_lst.RemoveAt(i)
                            GoTo Label1
                        End If
                    Next
                    Exit While
Label1:
                End While
                DELETE_ROLE(r.Role_Id)
                For i As Integer = 0 To Roles_lst.Count - 1
                    If Roles_lst(i).Role_Id = r.Role_Id Then
                        Roles_lst.RemoveAt(i)
                        Exit For
                    End If
                Next
                DELETE_USERS_ROLE(r.Role_Id)
                ' Same restart pattern for the user assignments of the deleted role.
                While True
                    For i As Integer = 0 To User_Roles_lst.Count - 1
                        If User_Roles_lst(i).Role_Id = r.Role_Id Then
                            User_Roles_lst.RemoveAt(i)
                            GoTo Label2
                        End If
                    Next
                    Exit While
Label2:
                End While
                Me.Role1_LB.Items.Remove(r.Role_Name)
                Me.Role_LB.Items.Remove(r.Role_Name)
                Role_LB.Sorted = True
                Me.Msg_TB.Text = "Successful: Role deleted."
                Me.Msg_TB.ForeColor = Color.Green
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the selected role's grants to match the checkboxes: all existing rows and cache
    ''' entries for the role are removed, then one row and one cache entry are added per checked
    ''' box. Unchecked boxes therefore lose their grant, and a role with nothing checked ends with
    ''' no grants.
    ''' </summary>
    Private Sub Role_Mod_Btn_Click(sender As Object, e As EventArgs) Handles Role_Mod_Btn.Click
        If Me.Role_LB.SelectedIndex >= 0 Then
            Dim r As Roles_Struc = Get_Role_Info(Me.Role_LB.SelectedItem.ToString)
            DELETE_FUNC_ROLE(r.Role_Id)
            ' Walks backwards so RemoveAt does not shift entries still to be checked.
            For i As Integer = Func_Roles_lst.Count - 1 To 0 Step -1
                If Func_Roles_lst(i).Role_Id = r.Role_Id Then
                    Func_Roles_lst.RemoveAt(i)
                End If
            Next
            ' The Func_Id and Func_Name pairs below are the numbering Role_LB_SelectedValueChanged
            ' reads back; keep them in step.
            Dim f As New Function_By_Roles_Struc
            f.Role_Id = r.Role_Id
            f.Role_Name = r.Role_Name
            If Me.Logon_CB.Checked Then
                f.Func_Id = 1
                f.Func_Name = "LOGON"
                Func_Roles_lst.Add(f)
                INSERT_FUNC_ROLE(f)
            End If

            ' A new struct per box keeps the previous box's id and name from carrying over; the
            ' list keeps its own copy of each value added.
            f = New Function_By_Roles_Struc
            f.Role_Id = r.Role_Id
            f.Role_Name = r.Role_Name
            If Me.Reprint_CB.Checked Then
                f.Func_Id = 2
                f.Func_Name = "REPRINTS"
                Func_Roles_lst.Add(f)
                INSERT_FUNC_ROLE(f)
            End If

            f = New Function_By_Roles_Struc
            f.Role_Id = r.Role_Id
            f.Role_Name = r.Role_Name
            If Me.MI_CB.Checked Then
                f.Func_Id = 3
                f.Func_Name = "MANUAL_INTERFACE"
                Func_Roles_lst.Add(f)
                INSERT_FUNC_ROLE(f)
            End If


            f = New Function_By_Roles_Struc
            f.Role_Id = r.Role_Id
            f.Role_Name = r.Role_Name
            If Me.Med_Info_CB.Checked Then
                f.Func_Id = 4
                f.Func_Name = "MED_INFO"
                Func_Roles_lst.Add(f)
                INSERT_FUNC_ROLE(f)
            End If

            f = New Function_By_Roles_Struc
            f.Role_Id = r.Role_Id
            f.Role_Name = r.Role_Name
            If Me.Cfg_CB.Checked Then
                f.Func_Id = 5
                f.Func_Name = "CONFIGURATION"
                Func_Roles_lst.Add(f)
                INSERT_FUNC_ROLE(f)
            End If

            f = New Function_By_Roles_Struc
            f.Role_Id = r.Role_Id
            f.Role_Name = r.Role_Name
            If Me.Security_CB.Checked Then
                f.Func_Id = 6
                f.Func_Name = "MANAGE_SECURITY"
                Func_Roles_lst.Add(f)
                INSERT_FUNC_ROLE(f)
            End If

            f = New Function_By_Roles_Struc
            f.Role_Id = r.Role_Id
            f.Role_Name = r.Role_Name
            If Me.Custom_Set_CB.Checked Then
                f.Func_Id = 7
                f.Func_Name = "CUSTOM_SET_MAKER"
                Func_Roles_lst.Add(f)
                INSERT_FUNC_ROLE(f)
            End If

            f = New Function_By_Roles_Struc
            f.Role_Id = r.Role_Id
            f.Role_Name = r.Role_Name
            If Me.Report_CB.Checked Then
                f.Func_Id = 8
                f.Func_Name = "REPORT SETTINGS"
                Func_Roles_lst.Add(f)
                INSERT_FUNC_ROLE(f)
            End If

            f = New Function_By_Roles_Struc
            f.Role_Id = r.Role_Id
            f.Role_Name = r.Role_Name
            If Me.Restore_CB.Checked Then
                f.Func_Id = 9
                f.Func_Name = "RESTORE BACKUP"
                Func_Roles_lst.Add(f)
                INSERT_FUNC_ROLE(f)
            End If

            Me.Msg_TB.Text = "Successful : Changes saved."
            Me.Msg_TB.ForeColor = Color.Green
        End If


    End Sub

    ''' <summary>
    ''' Enables Add_Role for a user root and Remove for a role child; with a role child selected,
    ''' the Role1_LB selection is cleared so a leftover pick cannot be added. With nothing selected
    ''' both stay off.
    ''' </summary>
    Public Sub Set_Buttons()
        If User_TV.SelectedNode Is Nothing Then
            Me.Remove_BTN.Enabled = False
            Me.Add_Role_Btn.Enabled = False
            Exit Sub
        End If
        If User_TV.SelectedNode.Tag = "ROOT" Then
            Me.Remove_BTN.Enabled = False
            Me.Add_Role_Btn.Enabled = True
        Else
            Me.Remove_BTN.Enabled = True
            Me.Add_Role_Btn.Enabled = False
            Me.Role1_LB.ClearSelected()
        End If
    End Sub

    ''' <summary>
    ''' Loads the caches and user combo, then copies the saved security settings into the controls.
    ''' Allow_Multiple_Logon is shown only when the application's major version is 10 or more.
    ''' </summary>
    Private Sub SecurityCenter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Init_Security_List()
        Load_UserTab_component()
        Set_Create_Button()
        Dim cmn_cfg_cls As Non_SQL.Common_Config_Struc = Common.Exec_Load_Config(False, True, False, False).Common

        If My.Application.Info.Version.Major >= 10 Then
            Me.Allow_Multiple_Logon.Visible = True
        Else
            Me.Allow_Multiple_Logon.Visible = False
        End If

        Me.Auto_Logoff_Delay.Value = cmn_cfg_cls.Security_Auto_Logoff
        Me.Num_Change.Value = cmn_cfg_cls.Security_Force_PW_Change
        Me.Num_Chars.Value = cmn_cfg_cls.Security_Chars
        Me.Num_Lock_Fail.Value = cmn_cfg_cls.Security_Revoke_Tries
        Me.Num_Previous.Value = cmn_cfg_cls.Security_No_Reuse_Cnt
        Me.Req_Upper.Checked = cmn_cfg_cls.Security_Upper_Lower
        Me.Req_Special.Checked = cmn_cfg_cls.Security_Sepcial_Char
        Me.Req_Number.Checked = cmn_cfg_cls.Security_Number
        Me.Num_Consec.Value = cmn_cfg_cls.Security_Consecutive
        Me.Allow_Multiple_Logon.Checked = cmn_cfg_cls.Security_Double_Logon
        If cmn_cfg_cls.Security Then
            Me.Use_Security.Checked = True
            Me.PW_GroupBox.Visible = True
        Else
            Me.Use_Security.Checked = False
            Me.PW_GroupBox.Visible = False
        End If
        ' Setting Checked to the value it already has does not raise CheckedChanged, so the
        ' handler is called directly to make the tabs and group boxes match the loaded setting.
        Use_Security_CheckedChanged(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Writes every setting to CMN_CONFIG in one transaction: the old rows are deleted, then one
    ''' row per setting is inserted, and any failure rolls back the whole set. Check boxes are
    ''' stored as "True" or "False" in VALUECHAR with VALUEINT 0; numeric settings go in VALUEINT
    ''' with VALUECHAR empty.
    ''' </summary>
    Private Sub SaveCfg()
        Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sql_cls.Conn, Common.Config_DataBase, True, False) Then
            Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
            Sql_cls.Trx = Sql_cls.Conn.BeginTransaction
            ' The command must carry the transaction so every statement below runs inside it.
            Sql_cls.Cmd.Transaction = Sql_cls.Trx
            Try
            Sql_cls.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM = 'SECURITY USE' "
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM = 'SECURITY AUTO_LOGOFF' "
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM = 'SECURITY DOUBLE LOGON' "
            Sql_cls.Cmd.ExecuteNonQuery()
            ' The LIKE pattern removes every item starting with "PASSWORD ", covering all the
            ' password rows inserted below.
            Sql_cls.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM LIKE 'PASSWORD %' "
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) "
            Sql_cls.Cmd.CommandText &= " VALUES ('SECURITY USE','" & Me.Use_Security.Checked.ToString & "',0,'Y')"
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) "
            Sql_cls.Cmd.CommandText &= " VALUES ('SECURITY AUTO_LOGOFF','',"
            Sql_cls.Cmd.CommandText &= Me.Auto_Logoff_Delay.Value.ToString & ",'Y')"
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) "
            Sql_cls.Cmd.CommandText &= " VALUES ('PASSWORD CHARS','',"
            Sql_cls.Cmd.CommandText &= Me.Num_Chars.Value.ToString & ",'Y')"
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) "
            Sql_cls.Cmd.CommandText &= " VALUES ('PASSWORD NUMBER','" & Me.Req_Number.Checked.ToString & "',0,'Y')"
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) "
            Sql_cls.Cmd.CommandText &= " VALUES ('PASSWORD SPECIAL','" & Me.Req_Special.Checked.ToString & "',0,'Y')"
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) "
            Sql_cls.Cmd.CommandText &= " VALUES ('PASSWORD UPPER LOWER','" & Me.Req_Upper.Checked.ToString & "',0,'Y')"
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) "
            Sql_cls.Cmd.CommandText &= " VALUES ('PASSWORD REVOKE TRIES','',"
            Sql_cls.Cmd.CommandText &= Me.Num_Lock_Fail.Value.ToString & ",'Y')"
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) "
            Sql_cls.Cmd.CommandText &= " VALUES ('PASSWORD FORCE CHANGE','',"
            Sql_cls.Cmd.CommandText &= Me.Num_Change.Value.ToString & ",'Y')"
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) "
            Sql_cls.Cmd.CommandText &= " VALUES ('PASSWORD NO REUSE','',"
            Sql_cls.Cmd.CommandText &= Me.Num_Previous.Value.ToString & ",'Y')"
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) "
            Sql_cls.Cmd.CommandText &= " VALUES ('SECURITY DOUBLE LOGON','" & Me.Allow_Multiple_Logon.Checked.ToString & "',0,'Y')"
            Sql_cls.Cmd.ExecuteNonQuery()
            Sql_cls.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP) "
            Sql_cls.Cmd.CommandText &= " VALUES ('PASSWORD CONSECUTIVE',''," & Me.Num_Consec.Value.ToString & ",'Y')"
            Sql_cls.Cmd.ExecuteNonQuery()
            ' Reached only after every insert succeeded, so the table never holds a partial set
            ' from this save.
            Sql_cls.Trx.Commit()
            Catch ex As Exception
                Sql_cls.Trx.Rollback()
                MsgBox("Database Error : " & ex.Message)
            End Try
            Sql_cls.Conn.Close()
        End If
        Sql_cls.Dispose()
    End Sub

    ''' <summary>
    ''' Re-colours the tree so only the new selection is highlighted, then updates the action
    ''' buttons.
    ''' </summary>
    Private Sub User_TV_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles User_TV.AfterSelect
        Refresh_Treeview_BackColor(Me.User_TV)
        Me.User_TV.SelectedNode.BackColor = Color.LemonChiffon
        Set_Buttons()
    End Sub

    ''' <summary>
    ''' Checks, in order, that a logon id and a name are given, that the id is none of three
    ''' reserved names in any case, and that it is not already cached; the first failure shows a
    ''' message and returns False. The duplicate test trims both sides but is case-sensitive.
    ''' </summary>
    Private Function Valid_User_creation() As Boolean
        Dim result As Boolean = True
        If Userid2_TB.Text.Trim = "" Then
            MsgBox("Please enter a Logon User Id")
            Userid2_TB.Focus()
            result = False
        ElseIf UserName_TB.Text.Trim = "" Then
            MsgBox("Please enter a User Name")
            UserName_TB.Focus()
            result = False
        ElseIf Userid2_TB.Text.Trim.ToUpper = "ZENTAZA" Or Userid2_TB.Text.Trim.ToUpper = "ADMIN" Or Userid2_TB.Text.Trim.ToUpper = "PUBLIC" Then
            MsgBox("ZENTAZA, ADMIN and Public are reserved. Please enter another Logon User Id. ")
            Userid2_TB.Focus()
            result = False
        Else
            For i As Integer = 0 To Users_lst.Count - 1
                If Userid2_TB.Text.Trim = Users_lst(i).Logon_User_Id.Trim Then
                    MsgBox("The User Id already exist. Please enter a valid Logon User Id ")
                    result = False
                    Exit For
                End If
            Next
        End If
        Return result
    End Function

    ''' <summary>
    ''' Requires a role picked in Role1_LB and a user root selected in the tree, and rejects a role
    ''' whose name already appears among that root's children.
    ''' </summary>
    Private Function Valid_Add_Role() As Boolean
        Dim result As Boolean = True
        If Me.Role1_LB.SelectedIndex = -1 Then
            MsgBox("Please select a Role to Add.")
            result = False
        ElseIf User_TV.SelectedNode IsNot Nothing Then
            If (User_TV.SelectedNode.Text = "" Or User_TV.SelectedNode.Tag.ToString <> "ROOT") Then
                MsgBox("Please select a User Id.")
                result = False
            Else
                For Each node As TreeNode In User_TV.SelectedNode.Nodes
                    If node.Text = Role1_LB.SelectedItem.ToString Then
                        MsgBox("The role is already assigned to the User Id selected.")
                        result = False
                        Exit For
                    End If
                Next
            End If
        Else
            MsgBox("Please select a User Id.")
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Rejects an empty name and any name equal to an existing role ignoring case, matching the
    ''' uppercase form New_Role_Btn_Click stores.
    ''' </summary>
    Private Function Valid_New_Role() As Boolean
        Dim result As Boolean = True
        If New_Role_TB.Text = "" Then
            MsgBox("Please enter a Role name.")
            result = False
        Else
            For i As Integer = 0 To Roles_lst.Count - 1
                If New_Role_TB.Text.ToUpper = Roles_lst(i).Role_Name.ToUpper Then
                    MsgBox("The role already exist. Please enter a valid role name. ")
                    result = False
                    Exit For
                End If
            Next
        End If
        Return result
    End Function

    ''' <summary>
    ''' Colours the box coral when non-empty text does not match the e-mail pattern. The pattern is
    ''' not anchored, so a matching part anywhere in the text is enough; emptying the box keeps the
    ''' last colour, since an empty e-mail is allowed.
    ''' </summary>
    Private Sub Email_TB_TextChanged(sender As Object, e As EventArgs) Handles Email_TB.TextChanged
        If Me.Email_TB.Text.Trim.Length > 0 Then
            If Regex.IsMatch(Me.Email_TB.Text, "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}\b") Then
                Me.Email_TB.BackColor = Color.White
            Else
                Me.Email_TB.BackColor = Color.Coral
            End If
        End If
        Set_Create_Button()
    End Sub

    ''' <summary>
    ''' Strips spaces while typing and keeps the caret in place by counting the non-space characters
    ''' before it: in "ab c|d" the caret follows 4 characters, "ab c" without spaces is 3, so the
    ''' caret goes to 3 in "abcd". Assigning Text raises this handler again, but the second pass
    ''' finds no space.
    ''' </summary>
    Private Sub Userid2_TB_TextChanged(sender As Object, e As EventArgs) Handles Userid2_TB.TextChanged
        If Userid2_TB.Text.Contains(" ") Then
            Dim caretPos As Integer = Userid2_TB.Text.Substring(0, Userid2_TB.SelectionStart).Replace(" ", "").Length
            Userid2_TB.Text = Userid2_TB.Text.Replace(" ", "")
            Userid2_TB.SelectionStart = caretPos
        End If
        If Me.Userid2_TB.Text.Length > 0 Then
            ' Same rule Set_Create_Button applies: 2 to 30 letters or digits and nothing else.
            If Regex.IsMatch(Userid2_TB.Text, "^[A-Za-z0-9]{2,30}$") Then
                Userid2_TB.BackColor = Color.White
            Else
                Userid2_TB.BackColor = Color.Coral
            End If
        End If
        Set_Create_Button()
    End Sub

    ''' <summary>
    ''' Create is enabled only with a valid logon id, a non-blank name and an e-mail that is empty
    ''' or matches. Modify, reset and delete are enabled only with a user picked in the combo and
    ''' create disabled, so the entry boxes serve either as a new user or as edits to the picked
    ''' one.
    ''' </summary>
    Public Sub Set_Create_Button()
        If Not Regex.IsMatch(Userid2_TB.Text, "^[A-Za-z0-9]{2,30}$") Or Me.UserName_TB.Text.Trim.Length = 0 Then
            Me.Create_User_Btn.Enabled = False
        ElseIf Me.Email_TB.Text.Trim.Length > 0 And Not Regex.IsMatch(Me.Email_TB.Text, "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}\b") Then
            Me.Create_User_Btn.Enabled = False
        Else
            Me.Create_User_Btn.Enabled = True
        End If
        If Me.ComboBox1.SelectedIndex = 0 Or Me.Create_User_Btn.Enabled Then
            Me.Mod_User_Btn.Enabled = False
            Me.Reset_Pw_BTN.Enabled = False
            Me.Delete_User_BTN.Enabled = False
        Else
            Me.Mod_User_Btn.Enabled = True
            Me.Reset_Pw_BTN.Enabled = True
            Me.Delete_User_BTN.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' The pattern is unanchored: any two consecutive letters or digits pass, so "X. Yz" stays
    ''' white because of "Yz".
    ''' </summary>
    Private Sub UserName_TB_TextChanged(sender As Object, e As EventArgs) Handles UserName_TB.TextChanged
        If Me.UserName_TB.Text.Length > 0 Then
            If Regex.IsMatch(UserName_TB.Text, "[A-Za-z0-9]{2,30}") Then
                UserName_TB.BackColor = Color.White
            Else
                UserName_TB.BackColor = Color.Coral
            End If
        End If
        Set_Create_Button()
    End Sub

    ''' <summary>
    ''' Shows or hides the user, role and settings panels with the security switch; turning it off
    ''' also sets the auto-logoff delay to 0, which SaveCfg then stores.
    ''' </summary>
    Private Sub Use_Security_CheckedChanged(sender As Object, e As EventArgs) Handles Use_Security.CheckedChanged
        If Me.Use_Security.Checked = True Then
            Me.Auto_Logoff_GB.Visible = True
            Me.PW_GroupBox.Visible = True
            ShowTabPage(USER_ROLE, Main_TabContol)
            ShowTabPage(ROLES, Main_TabContol)
            ShowTabPage(USERS, Main_TabContol)
        Else
            Me.PW_GroupBox.Visible = False
            Me.Auto_Logoff_GB.Visible = False
            HideTabPage(USER_ROLE, Main_TabContol)
            HideTabPage(ROLES, Main_TabContol)
            HideTabPage(USERS, Main_TabContol)
            Me.Auto_Logoff_Delay.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' The Delete key removes the selected role only when the Remove button is enabled, which
    ''' Set_Buttons allows only for a role child.
    ''' </summary>
    Private Sub User_TV_KeyDown(sender As Object, e As KeyEventArgs) Handles User_TV.KeyDown
        If e.KeyCode = Keys.Delete Then
            If Me.Remove_BTN.Enabled Then
                Remove_BTN_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same for the roles list; kept roles leave Remove_Role_Btn disabled, so Delete does nothing
    ''' for them.
    ''' </summary>
    Private Sub Role_LB_KeyDown(sender As Object, e As KeyEventArgs) Handles Role_LB.KeyDown
        If e.KeyCode = Keys.Delete Then
            If Me.Remove_Role_Btn.Enabled Then
                Remove_Role_Btn_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the form open, so with security on it cannot close until the admin
    ''' check passes; the settings are saved before the check either way.
    ''' </summary>
    Private Sub SecurityCenter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        SaveCfg()
        If Me.Use_Security.Checked Then
            If Not Validate_Admin_UserId() Then
                MsgBox("You need to assign at least one user id with the Logon, Configuration and Manage Security role before leaving.", MsgBoxStyle.Information)
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' True when at least one user with USER_ID above 3 holds all three of LOGON, CONFIGURATION and
    ''' MANAGE_SECURITY through any mix of roles. The FUNC_NAME filter drops rows with no matching
    ''' function, so the left joins act as inner joins, and COUNT(DISTINCT) counts a function
    ''' granted by two roles once. A connection or query failure returns False.
    ''' </summary>
    Private Function Validate_Admin_UserId() As Boolean
        Dim result As Boolean = False
        Dim Sql_cls As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sql_cls.Conn, Common.SECURITY_DB, True, False) Then
            Sql_cls.Cmd = Sql_cls.Conn.CreateCommand
            Sql_cls.Cmd.CommandText = "SELECT A.USER_ID, COUNT(*) "
            Sql_cls.Cmd.CommandText &= "FROM USERS A LEFT JOIN USER_BY_ROLES B ON A.USER_ID = B.USER_ID "
            Sql_cls.Cmd.CommandText &= "LEFT JOIN FUNCTION_BY_ROLES C ON B.ROLE_ID = C.ROLE_ID "
            Sql_cls.Cmd.CommandText &= "LEFT JOIN FUNCTIONS D ON C.FUNC_ID = D.FUNC_ID "
            Sql_cls.Cmd.CommandText &= "WHERE A.USER_ID > 3 "
            Sql_cls.Cmd.CommandText &= "AND FUNC_NAME IN ('LOGON','CONFIGURATION','MANAGE_SECURITY') "
            Sql_cls.Cmd.CommandText &= "GROUP BY A.USER_ID "
            Sql_cls.Cmd.CommandText &= "HAVING COUNT(DISTINCT D.FUNC_NAME) >= 3 "
            Try
                Sql_cls.Rdr = Sql_cls.Cmd.ExecuteReader()
                ' Any returned row means some user qualifies.
                While Sql_cls.Rdr.Read
                    result = True
                End While
                Sql_cls.Rdr.Close()
                Sql_cls.Conn.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
        End If
        Sql_cls.Dispose()
        Return result
    End Function
    ''' <summary>
    ''' Opens a help link through the shell; a failure to start it is ignored.
    ''' </summary>
    Private Sub Video_Security_Click(sender As Object, e As EventArgs) Handles Video_Security.Click
        Dim Process As New Process
        Try
            Process.Start("https://video.example/security-center")
            Process.Dispose()
        Catch ex As Exception
        End Try
    End Sub

End Class

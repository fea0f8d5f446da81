' Handles two editing actions and one lookup for the report configuration form.
' Cancel_Button_Click decides whether to save, restore or keep the form open, based on
' Configuration_Change, the state of Form1.OK_Button and the user's answer. Add_Meta_Data appends
' a percent-delimited placeholder token to the first cell of row Cur_Row in the grid Cur_DG,
' choosing the token from the name of the menu item that raised the event. Both rely on
' module-level state (Cur_DG, Cur_Row, Configuration_Change) that must be set before they run.
' In_Ignore_List is a standalone name check against a list.
imports Common.Non_SQL
imports Common.Interface_Cls
imports Zentaza.Common_Tools
Imports Zentaza.Common_Forms
imports System.Linq
imports Common

partial module Main_Module
   
   ''' <summary>
   ''' Always ends in one of three outcomes: save and close, restore and close, or leave the form
   ''' open. Only the prompt's Cancel answer keeps the form open.
   ''' </summary>
   public Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) 
      Dim NewConsoleAns As MsgBoxResult

      ' Manage the cancel action
      If Configuration_Change AND Form1.OK_Button.Enabled then
         ' The prompt appears only when both conditions hold; if either is false, the else branch
         ' restores and closes without asking.
         NewConsoleAns = MsgBox("Configuration has changed.  Save changes before leaving ?",MsgBoxStyle.YesNoCancel)
         If NewConsoleAns = MsgBoxResult.Yes Then
            ' Save_Config runs before Delete_Copy_Config, so the configuration is written before
            ' that call is made, and the form closes only after both.
            Save_Config
            Delete_Copy_Config
            Form1.Close
         Elseif NewConsoleAns = MsgBoxResult.No Then
            ' Declining to save takes the same path as the else branch: Restore_Copied_Config,
            ' then close.
            Restore_Copied_Config
            ' Cancel, or any other answer, matches neither branch, so the form stays open with the
            ' edits in place.
            Form1.Close
         End If
      else
         Restore_Copied_Config
         Form1.Close
      end if
   End Sub
   
   ''' <summary>
   ''' Late binding reads sender.name, so the sender must be an object with a Name property, in
   ''' practice the clicked menu item.
   ''' </summary>
   public Sub Add_Meta_Data(sender as Object, e As EventArgs) 
      ' Commits any pending edit in the grid first, so the cell value read by += holds what the
      ' user typed and is not overwritten by the editor later.
      Cur_DG.EndEdit

      ' Items whose names end in 1 map to the pharmacy tokens, and the unsuffixed names of the
      ' same kind map to patient tokens. A name that matches no case appends nothing, but the
      ' refresh and refocus below still run.
      Select case sender.name
         Case "FIRSTNAMEToolStripMenuItem"
            ' When Cur_Row is the last index, a row is added first so that another row follows the
            ' edited one. For example, with RowCount 3 and Cur_Row 2, a fourth row is added and
            ' row 2 still gets the token. If the grid allows user-added rows, that last row is the
            ' new-row placeholder.
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            ' An empty cell (Nothing) ends up holding only the token, because VB treats Nothing as
            ' an empty string in + with a string. Otherwise the token is appended, so "Dear "
            ' becomes "Dear %FIRSTNAME%".
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%FIRSTNAME%"
         Case "LastNameToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%LASTNAME%"
         Case "FileNoToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%FILENO%"
         Case "BirthDateToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%BIRTHDATE%"
         Case "BirthNameToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%BIRTHNAME%"
         Case "AddressToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%ADDRESS1%"
         Case "Address2ToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%ADDRESS2%"
         Case "CityToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%CITY%"
         Case "StateToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%STATE%"
         Case "ZipToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%ZIP%"
         Case "PhoneToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENTPHONE%"
         Case "LanguageToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%LANGUAGE%"
         Case "LocationToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%LOCATION%"
         Case "FacilityToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%FACILITY%"
         Case "AllergiesToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%ALLERGIES%"
         Case "DiagnosisToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%DIAGNOSIS%"
         Case "GenderToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%GENDER%"
         Case "OtherInfoToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_OTHER%"
         Case "CommentsToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_COMMENTS%"
         Case "DrFullNameToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_DOCTOR%"
         Case "DoctorFirstNameToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_DR_FN%"
         Case "DoctorFirstNameToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_DR_FN%"
         Case "DoctorFirstNameToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_DR_FN%"
         Case "DoctorLastNameToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_DR_LN%"
         Case "DoctorAddressToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_DR_ADR1%"
         Case "DoctorAddress2ToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_DR_ADR2%"
         Case "DoctorCityToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_DR_CITY%"
         Case "DrPhoneToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_DR_PHONE%"
         Case "DrStateToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_DR_STATE%"
         Case "DrZipToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PATIENT_DR_ZIP%"
         Case "AddressToolStripMenuItem1"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PHARM_ADR1%"
         Case "Adress2ToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PHARM_ADR2%"
         Case "CityToolStripMenuItem1"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PHARM_CITY%"
         Case "StateToolStripMenuItem1"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PHARM_STATE%"
         Case "ZipToolStripMenuItem1"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PHARM_ZIP%"
         Case "PhoneToolStripMenuItem1"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PHARM_PHONE%"
         Case "FaxToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PHARM_FAX%"
         Case "PharmacistToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PHARMACIST%"
         Case "PharmNameToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PHARM_NAME%"
         Case "PharmacyDEAToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PHARM_DEA%"
         Case "NbDaysToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%NBDAYS%"
         Case "StartDateToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%START_DATE%"
         Case "FillDateToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%FILL_DATE%"
         Case "AMHOAToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%AM_TIME%"
         Case "NoonHOAToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PM_TIME%"
         Case "EveningHOAToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%SP_TIME%"
         Case "BedTimeHOAToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%HS_TIME%"
         Case "PackExpiryToolStripMenuItem"
            If Cur_Row = Cur_DG.RowCount - 1 then Cur_DG.Rows.Add
            Cur_DG.Rows(Cur_Row).Cells(0).value += "%PACK_EXPIRY%"
      End Select
      ' Refresh repaints the grid so the appended token shows before the cell is put back into
      ' edit mode.
      Cur_DG.Refresh
      Try
         ' Returns focus to the edited cell so the user can keep typing after the inserted token.
         Cur_DG.CurrentCell = Cur_DG.Rows(Cur_Row).Cells(0)
         ' Passing false starts editing without selecting the whole contents, so the next
         ' keystroke does not replace the text that was just built. If setting the current cell or
         ' starting the edit throws, the exception is caught and the appended token stays in the
         ' cell.
         Cur_DG.BeginEdit(false)
      catch ex As Exception
      End Try
   End Sub
   
   ''' <summary>
   ''' Returns true when Ctrl_Name equals any entry while ignoring letter case. For example,
   ''' "ok_button" matches "OK_Button" because both sides are upper-cased before the compare.
   ''' </summary>
   public Function In_Ignore_List(Ctrl_Name As String, Ignore_List As List(Of String)) as Boolean
      ' Linear scan that stops at the first match. An empty list skips the loop and gives false,
      ' and a Nothing list throws when Count is read.
      For i = 0 To Ignore_List.Count - 1
         ' Both sides are upper-cased on every pass, so the entries do not need to be stored in
         ' any particular case. A Nothing entry, or a Nothing Ctrl_Name, throws here.
         if Ctrl_Name.ToUpper = Ignore_List(i).ToUpper Then
            return true
         end if
      Next
      ' Reached only when no entry matched.
      return false
   End Function
End Module

' Declares the record types of the partial Non_SQL class: medication, patient, prescriber,
' facility, blister, print layout and configuration values, and a delegate for progress callbacks.
' Fields declared with Dim inside a Structure are Public, so callers and reflection see every one
' of them. Several structures implement IComparable so that lists of them can be put in order with
' Sort. Med_Info_Struc and Patient_Info_Struc also offer DetailedCompare, which reads every public
' field by reflection and returns a list of Variance objects for the fields whose values differ.
' The configuration types nest: Full_Config_Struc holds a Common_Config_Struc, lists of
' Detailed_Config_Struc and Reporting_Config_Struc, and an HL7_Config_Struc.
Imports System.ComponentModel
Imports System.Drawing
Partial Public Class Non_SQL
    Implements IDisposable
    ''' <summary>
    ''' Any Sub that takes a single Integer parameter can be bound to this delegate.
    ''' </summary>
    Public Delegate Sub MAchineGuid_ProgressEventHandler(Progress As Integer)
    ''' <summary>
    ''' Sorts by RX_Name, then by Rx_No, then by the pattern of zero parts in RX_Intake_Code.
    ''' CompareTo takes an Object and reads its members late-bound, so the argument must expose
    ''' RX_Intake_Code, RX_Name and Rx_No. If it does not, the late-bound call raises
    ''' MissingMemberException.
    ''' </summary>
    Public Structure M_Line_Struc
        Implements IComparable
        Dim Rx_No As String
        Dim Orig_Rx_Date As String
        Dim RX_Name As String
        Dim Orig_Rx_NAme As String
        Dim RX_Form As String
        Dim RX_Desc As String
        Dim Orig_Rx_Desc As String
        Dim RX_Qty As Integer
        Dim Rx_Instr As String
        Dim RX_Prescriber As String
        ''' <summary>
        ''' CompareTo splits this value on ';' and uses it only when the split yields exactly four
        ''' parts.
        ''' </summary>
        Dim RX_Intake_Code As String
        Dim Rx_NDCNo As String
        Dim Refills As Integer
        Dim Copies As String
        Dim Drug_Mfg As String
        Dim Brand_Name As String
        Dim Generic_Name As String
        Dim RX_Batch As String
        Dim RX_Expiry As String
        Dim Presc_First_Name As String
        Dim Presc_Last_Name As String
        Dim Presc_MI As String
        Dim Presc_Adr1 As String
        Dim Presc_Adr2 As String
        Dim Presc_City As String
        Dim Presc_State As String
        Dim Presc_Zip As String
        Dim Presc_Phone As String
        Dim Side_Effects As String
        Dim Qty_PRN As Integer
        ''' <summary>
        ''' These are DateTime values, so an unset one holds the default Date (midnight of year 1)
        ''' rather than Nothing. Code that tests for "no date" must compare against that default.
        ''' </summary>
        Dim Rx_StartDate As DateTime
        Dim Rx_EndDate As DateTime
        Dim HoldUntil_Date As DateTime
        Dim Med_Grouping As String
        Dim Rx_Imprint As String
        Dim AM_Receive_Time As String
        Dim PM_Receive_Time As String
        Dim SP_Receive_Time As String
        Dim HS_Receive_Time As String
        Dim Main_Indication As String
        Dim CSA_Schedule As String
        Dim HD_Group As String
        Dim Profile_Only As String
        Dim MI_MEDNO As Integer
        Dim AM_HOA As String
        Dim PM_HOA As String
        Dim SP_HOA As String
        Dim HS_HOA As String
        Dim Presc_ID As Integer
        Dim Presc_Fax As String
        Dim Presc_email As String
        Dim Cautionary_Statement As String
        Dim Custom_Intake_Time As String
        Dim Lng_Instr As String
        Dim Custom1 As String
        Dim Custom2 As String
        Dim Custom3 As String
        Dim NDC_Custom1 As String
        Dim NDC_Custom2 As String
        Dim NDC_Custom3 As String
        Dim SIG_No As Integer
        Dim Guid As String
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            ' Each intake code is split on semicolons, so '1;0;2;0' gives four parts. A Nothing or
            ' empty code gives one empty part and so never reaches the flag loop.
            Dim myCodes As String() = Split(RX_Intake_Code, ";")
            Dim otherCodes As String() = Split(obj.RX_Intake_Code, ";")
            Dim myFlags As String = ""
            Dim otherFlags As String = ""
            ' Flags are built only when both codes have exactly four parts. Otherwise both flag
            ' strings stay empty, and the third sort key treats the two lines as equal.
            If myCodes.Length = 4 And otherCodes.Length = 4 Then
                For idx As Integer = 0 To 3
                    ' CInt of True is -1, and Math.Abs turns that into 1. So a part equal to '0'
                    ' adds '1', and any other part adds '0'. For '1;0;2;0' the flags are '0101'.
                    ' Against '0;0;1;1' (flags '1100'), this line sorts first when the name and
                    ' Rx_No tie.
                    myFlags += Math.Abs(CInt(myCodes(idx) = "0")).ToString
                    otherFlags += Math.Abs(CInt(otherCodes(idx) = "0")).ToString
                Next
            End If
            ' Late-bound member lookup ignores case, so obj.rx_name and obj.rx_no resolve to
            ' RX_Name and Rx_No. The three parts are compared in turn, culturally, not
            ' ordinally.
            Dim result As Integer = String.Compare(RX_Name, CStr(obj.rx_name))
            If result = 0 Then result = String.Compare(Rx_No, CStr(obj.rx_no))
            If result = 0 Then result = String.Compare(myFlags, otherFlags)
            ' A negative result puts this line first. String.Compare ranks a Nothing name or Rx_No
            ' below any text.
            Return result
        End Function
    End Structure
    ''' <summary>
    ''' Medication record, sorted case-insensitively by NAME and compared field by field through
    ''' DetailedCompare. Members declared with Dim and with Public are both public here, so
    ''' reflection sees all of them.
    ''' </summary>
    Public Structure Med_Info_Struc
        Implements IComparable
        Dim Med_No As Integer
        Dim RXNO As String
        Dim IDNO As Integer
        Dim Sig_NO As Integer
        Dim NDC As String
        Dim NAME As String
        Dim DESCRIPTION As String
        Dim MANUFACTURER As String
        Dim PRESCRIBER As String
        Dim REFILLS As Integer
        Dim INSTRUCTIONS As String
        Dim INTAKE_Code As String
        Dim DRUG_FORM As String
        Dim Side_Effects As String
        ''' <summary>
        ''' PRN_QTY and ON_HOLD are strings, so DetailedCompare reports '1' and '01' as different
        ''' values.
        ''' </summary>
        Dim PRN_QTY As String
        Dim ON_HOLD As String
        ''' <summary>
        ''' HOLD_DATE, START_DATE, END_DATE and Orig_Rx_Date are Date fields. DetailedCompare
        ''' compares these on their date part only.
        ''' </summary>
        Dim HOLD_DATE As Date
        Dim BRAND_NAME As String
        Dim IMPRINT As String
        Dim AM_RECEIVED As String
        Dim PM_RECEIVED As String
        Dim SP_RECEIVED As String
        Dim HS_RECEIVED As String
        Dim START_DATE As Date
        Dim END_DATE As Date
        Dim MAIN_INDICATION As String
        Dim RX_NOTE As String
        Dim SPC_PROCESS As String
        Dim GENERIC As String
        Dim PROFILE_ONLY As String
        Dim Manual_Input As String
        Dim AM_HOA As String
        Dim PM_HOA As String
        Dim SP_HOA As String
        Dim HS_HOA As String
        Public Orig_Rx_Date As Date
        Public Cautionary_Statement As String
        Dim Custom_Intake_Time As String
        Public Presc_ID As Integer
        Public RX_Qty As Integer
        Public Lng_Instr As String
        Public Custom1 As String
        Public Custom2 As String
        Public Custom3 As String
        ''' <summary>
        ''' Guid is an ordinary String field, so DetailedCompare reports a variance whenever two
        ''' records carry different Guid values.
        ''' </summary>
        Public Guid As String
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            ' Both names are upper-cased before a culture-sensitive CompareTo, so 'abc' and 'ABC'
            ' tie. obj.Name resolves late-bound to NAME. A Nothing NAME on either side raises
            ' NullReferenceException, so both names must be set before sorting.
            Return (Me.NAME.ToUpper.CompareTo(obj.Name.ToString.ToUpper))
        End Function
        ''' <summary>
        ''' Returns one Variance for each public field whose values differ between val1 and val2. Me
        ''' is never read, so any instance can run the comparison. val2 must have val1's runtime
        ''' type, because the FieldInfo objects of that type are used to read both values.
        ''' </summary>
        Public Function DetailedCompare(Of T)(val1 As T, val2 As T) As List(Of Variance)
            Dim output As New List(Of Variance)()
            ' GetFields without binding flags returns the public instance and shared fields. Every
            ' field here is public, so all are checked, and the output list follows the order in
            ' which reflection returns them.
            Dim f As System.Reflection.FieldInfo() = val1.[GetType]().GetFields()
            For Each info As System.Reflection.FieldInfo In f
                Dim v As New Variance()
                v.Prop = info.Name
                ' The type-name test matches System.DateTime, the type behind the Date fields.
                ' Each value is cut to its date part, so 08:00 and 20:30 on the same day compare
                ' equal and produce no variance. The Variance keeps the truncated values.
                If info.FieldType.ToString.ToUpper.Contains("DATETIME") Then
                    v.valA = info.GetValue(val1)
                    v.vala = CDate(v.vala).Date
                    v.valB = info.GetValue(val2)
                    v.valb = CDate(v.valb).Date
                Else
                    ' Other values stay boxed as read. Integers compare by value, Strings compare
                    ' by their characters ordinally, and Nothing differs from an empty string.
                    v.valA = info.GetValue(val1)
                    v.valB = info.GetValue(val2)
                End If
                ' The shared Object.Equals is used, so a field that is Nothing on either side is
                ' compared safely. Unset String fields in a Structure default to Nothing.
                If Not (Object.Equals(v.valA, v.valB)) Then
                    output.Add(v)
                End If
            Next
            ' An empty list means the two records match on every public field.
            Return output
        End Function
    End Structure
    ''' <summary>
    ''' Holds the same medication fields as Med_Info_Struc plus event identifiers and times. REFILLS
    ''' is a String here, while Med_Info_Struc holds it as an Integer, so moving values between the
    ''' two needs a conversion. This type has no Sig_NO, Guid or DetailedCompare.
    ''' </summary>
    Public Structure Med_Events_Info_Struc
        Implements IComparable
        Dim Event_ID As Integer
        Dim Event_Code As String
        ''' <summary>
        ''' Event_Tmst, Event_Start and Event_End are text, so any ordering on them is textual
        ''' rather than chronological.
        ''' </summary>
        Dim Event_Tmst As String
        Dim Event_Start As String
        Dim Event_End As String
        Dim Fac_GUID As String
        Dim Med_No As Integer
        Dim RXNO As String
        Dim IDNO As Integer
        Dim NDC As String
        Dim NAME As String
        Dim DESCRIPTION As String
        Dim MANUFACTURER As String
        Dim PRESCRIBER As String
        Dim REFILLS As String
        Dim INSTRUCTIONS As String
        Dim INTAKE_Code As String
        Dim DRUG_FORM As String
        Dim Side_Effects As String
        Dim PRN_QTY As String
        Dim ON_HOLD As String
        Dim HOLD_DATE As Date
        Dim BRAND_NAME As String
        Dim IMPRINT As String
        Dim AM_RECEIVED As String
        Dim PM_RECEIVED As String
        Dim SP_RECEIVED As String
        Dim HS_RECEIVED As String
        Dim START_DATE As Date
        Dim END_DATE As Date
        Dim MAIN_INDICATION As String
        Dim RX_NOTE As String
        Dim SPC_PROCESS As String
        Dim GENERIC As String
        Dim PROFILE_ONLY As String
        Dim Manual_Input As String
        Dim AM_HOA As String
        Dim PM_HOA As String
        Dim SP_HOA As String
        Dim HS_HOA As String
        Public Orig_Rx_Date As Date
        Public Cautionary_Statement As String
        Dim Custom_Intake_Time As String
        Public Presc_ID As Integer
        Public RX_Qty As Integer
        Public Lng_Instr As String
        Public Custom1 As String
        Public Custom2 As String
        Public Custom3 As String
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            ' Same case-insensitive NAME ordering as Med_Info_Struc, with the same need for both
            ' names to be set.
            Return (Me.NAME.ToUpper.CompareTo(obj.Name.ToString.ToUpper))
        End Function
    End Structure
    ''' <summary>
    ''' Patient record. Its DetailedCompare checks every public field except the address parts, and
    ''' it compares Date fields including their time of day.
    ''' </summary>
    Public Structure Patient_Info_Struc
        Dim IDNO As Integer
        Dim FirstName As String
        Dim LastName As String
        Dim BIRTHNAME As String
        ''' <summary>
        ''' BIRTHDATE is text, so DetailedCompare compares it character for character; the same
        ''' birth date written in two formats shows as a variance.
        ''' </summary>
        Dim BIRTHDATE As String
        Dim ADRESS1 As String
        Dim ADRESS2 As String
        Dim CITY As String
        Dim STATE As String
        Dim ZIP As String
        ''' <summary>
        ''' DetailedCompare does not skip Full_Adress, because its name does not start with
        ''' 'ADRESS'. A change in it is still reported even though ADRESS1 and ADRESS2 are skipped.
        ''' </summary>
        Dim Full_Adress As String
        Dim PHONE As String
        Dim LOCATION As String
        Dim FACILITY_ID As String
        Dim LANGUAGE As String
        Dim COMMENT As String
        Dim DIAGNOSIS As String
        Dim ALLERGIES As String
        Dim OTHER_INFO As String
        Dim SUSPEND As String
        Dim SEX As String
        ''' <summary>
        ''' Unlike Med_Info_Struc, this DetailedCompare does not trim Date fields. LAST_DISP_DATE,
        ''' LAST_Import and Fill_Date differ when only their time of day differs.
        ''' </summary>
        Dim LAST_DISP_DATE As Date
        Dim LAST_Import As Date
        Dim PATIENT_DOCTOR As String
        Dim PATIENT_DR_ID As Integer
        Dim INTAKE_TIMES As String

        Dim CUSTOM_SET As String
        Dim AM_Rcv_Time As String
        Dim PM_Rcv_Time As String
        Dim SP_Rcv_Time As String
        Dim HS_Rcv_Time As String
        Dim Fill_Date As Date
        Dim Config_Name As String
        Dim Caller As String
        Dim FileNo As String
        Dim LOCKED As String
        Dim LAST_TSTMP As String
        Dim Skip_First_Intakes As Integer
        Dim Blister_guid As String
        Dim Pack_guid As String
        Dim Blister_status As String

        Dim FAC_MI As String
        ''' <summary>
        ''' Declared Public, so DetailedCompare checks it like the Dim fields.
        ''' </summary>
        Public Import_Freeze As Boolean
        Public Function DetailedCompare(Of T)(val1 As T, val2 As T) As List(Of Variance)
            Dim output As New List(Of Variance)()
            Dim f As System.Reflection.FieldInfo() = val1.[GetType]().GetFields()
            For Each info As System.Reflection.FieldInfo In f
                ' Skips ADRESS1 and ADRESS2 by prefix, plus any field whose name equals
                ' ColName_City, ColName_State or ColName_Zip. StartsWith is case-sensitive, so
                ' only names starting with 'ADRESS' in capitals are excluded.
                If Not info.Name.StartsWith("ADRESS") And info.Name <> ColName_City And
                    info.Name <> ColName_State And info.Name <> ColName_Zip Then
                    Dim v As New Variance()
                    v.Prop = info.Name
                    ' Values are compared as read, without the date trimming used in
                    ' Med_Info_Struc; Nothing and an empty string count as different.
                    v.valA = info.GetValue(val1)
                    v.valB = info.GetValue(val2)
                    ' The shared Object.Equals handles a field that is Nothing on either side.
                    If Not (Object.Equals(v.valA, v.valB)) Then
                        output.Add(v)
                    End If
                End If
            Next
            Return output
        End Function
    End Structure

    Partial Public Structure GridView_Struc
        Implements IComparable
        ''' <summary>
        ''' Colname decides the order among columns that have no position.
        ''' </summary>
        Dim Colname As String
        ''' <summary>
        ''' A Col_loc of -1 marks a column with no position. CompareTo sorts such columns after
        ''' every placed column.
        ''' </summary>
        Dim Col_loc As Integer
        Dim Size As Integer
        Dim Viewable As Boolean
        Dim View_Name As String
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            ' When both columns are unplaced, they are ordered by Colname using a
            ' culture-sensitive CompareTo. For positions 2, 0, -1 ('B') and -1 ('A'), a sort gives
            ' 0, 2, 'A', 'B'. A Nothing Colname on this side throws.
            If Col_loc = -1 And obj.Col_loc = -1 Then
                Return Me.Colname.CompareTo(obj.colname)
            ElseIf Col_loc = -1 And obj.Col_loc <> -1 Then
                ' Returning 1 moves this unplaced column after the placed one. The next branch is
                ' its mirror, so the order holds whichever side is compared first.
                Return 1
            ElseIf Col_loc <> -1 And obj.Col_loc = -1 Then
                Return -1
            Else
                ' When both columns are placed, they follow plain integer order of Col_loc, and
                ' equal positions tie.
                Return Me.Col_loc.CompareTo(obj.col_loc)
            End If
        End Function
    End Structure
    ''' <summary>
    ''' Bundles a patient record with its medication and event lists. Copying this structure copies
    ''' only the list references, so both copies share and change the same lists.
    ''' </summary>
    Public Structure Patient_Full_Info
        Implements IComparable
        Dim Patient As Patient_Info_Struc
        Dim PAtient_Delete As Boolean
        Dim Event_Tstmp As String
        ''' <summary>
        ''' Meds and Meds_Events are Nothing in a new instance and must be created before items are
        ''' added.
        ''' </summary>
        Dim Meds As List(Of Med_Info_Struc)
        Dim Meds_Events As List(Of Med_Events_Info_Struc)
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            ' Orders by Event_Tstmp as text. Timestamps therefore sort in time order only when
            ' they are written fixed-width with the most significant part first. A Nothing
            ' Event_Tstmp on this side throws.
            Return (Me.Event_Tstmp.CompareTo(obj.event_tstmp))
        End Function
    End Structure
    ''' <summary>
    ''' Holds an intake time and an intake code, both as text.
    ''' </summary>
    Public Structure A_Line_Struc
        Dim Add_Intake_Time As String
        Dim Add_Intake_Code As String
    End Structure
    Public Structure HOA_Times
        Dim Morning_Time As Date
        Dim Noon_Time As Date
        Dim Evening_Time As Date
        Dim Bedtime_Time As Date
    End Structure
    Public Structure Antivirus_Info
        Dim Name As String
        Dim Enabled As Boolean
        Dim Up_to_Date As Boolean
    End Structure
    ''' <summary>
    ''' A new instance has Result False and Error_Message Nothing until a caller sets them.
    ''' </summary>
    Public Structure DB_Return_Struc
        Dim Result As Boolean
        Dim Error_Message As String
    End Structure
    ''' <summary>
    ''' Success defaults to False. IDNOS and Facility stay Nothing until lists are created for them.
    ''' </summary>
    Public Structure Import_Return_Struc
        Dim Success As Boolean
        Dim Meds_Affected As Integer
        Dim Patients_Affected As Integer
        Dim Warning_Msg As String
        Dim IDNOS As List(Of Integer)
        Dim Facility As List(Of String)
    End Structure
    ''' <summary>
    ''' Status holds a single Char. Unset Date members read as the default Date, so the Boolean
    ''' EULA_Accepted and BAA_Accepted flags, not the time members, show whether acceptance
    ''' happened.
    ''' </summary>
    Public Structure Zentaza_Key
        Dim WorkStation As String
        Dim Location As String
        Dim Start_Date As Date
        Dim Duration As Integer
        Dim Status As Char
        Dim Msg As String
        Dim Key As String
        Dim Fonctions As String
        Dim Support_Type As String
        Dim About_To_Expire As Boolean
        Dim Acquired_Date As Date
        Dim EULA_Accepted As Boolean
        Dim EULA_Accepted_By As String
        Dim EULA_Accepted_Time As Date
        Dim EULA_Accepted_WSName As String
        Dim EULA_Free_Time As Integer
        Dim BAA_Accepted As Boolean
        Dim BAA_Accepted_By As String
        Dim BAA_Accepted_Time As Date
        Dim BAA_Accepted_WSName As String
        Dim BAA_Free_Time As Integer
    End Structure
    Public Structure Drug_Forms_Struc
        Dim Form As String
        Dim Desc As String
        Dim In_Pack As Boolean ' True if form should be available for Card Manufacturing
    End Structure

    ''' <summary>
    ''' The four day and month arrays are Nothing until they are assigned. An index outside the size
    ''' they are given raises IndexOutOfRangeException.
    ''' </summary>
    Public Structure Language_Struc
        Dim Abbrev As String
        Dim Full As String
        Dim AM_Long As String
        Dim PM_Long As String
        Dim SP_Long As String
        Dim HS_Long As String
        Dim PRN_Text As String
        Dim Unused_Text As String
        ''' <summary>
        ''' Days 0 (Sunday) to 6, months 1 to 12.
        ''' </summary>
        Dim Days_Short() As String
        Dim Days_Long() As String
        Dim Month_Short() As String
        Dim Month_Long() As String
    End Structure
    ''' <summary>
    ''' The colors are held as Integers, unlike Blister_Struc, which keeps a System.Drawing.Color.
    ''' </summary>
    Public Structure Color_Set_Struc
        Dim Color_Set_No As Integer
        Dim Color_Set_Name As String
        Dim Color_AM As Integer
        Dim Color_PM As Integer
        Dim Color_SP As Integer
        Dim Color_HS As Integer
        Dim Color_PRN As Integer
    End Structure
    ''' <summary>
    ''' Holds both a text value and an integer value for one Item, within the configuration numbered
    ''' Config_No.
    ''' </summary>
    Public Structure Config_Item_Struc
        Dim Item As String
        Dim ValueChar As String
        Dim ValueInt As Integer
        Dim Config_No As Integer
        Dim Keep As String
    End Structure
    Public Structure Facility_Struc
        Dim Fac_No As Integer
        Dim Facility_ID As String
        Dim Facility_GUID As String
        Dim Facility_name As String
        Dim Facility_Adr1 As String
        Dim Facility_Adr2 As String
        Dim Facility_City As String
        Dim Facility_State As String
        Dim Facility_Zip As String
        Dim Facility_Phone As String
        Dim Facility_Intake As String
        Dim Facility_Schedule As String
        Dim Facility_Config As String
        Dim Facility_Date_Format As Integer
        Dim Facility_Custom_Set As String
        Dim Facility_Smart_Card As Boolean
        Dim Facility_eMAR_Cie As String
        Dim Facility_eMAR_Profile As Boolean
        Dim Facility_eMAR_Treatment As Boolean
        Dim Facility_eMAR_Patient_Info As Boolean
        Dim Facility_eMAR_2D As Boolean
        Dim Facility_eMAR_ACC_Path As String
        Dim eMAR_AM_HOA As String
        Dim eMAR_PM_HOA As String
        Dim eMAR_SP_HOA As String
        Dim eMAR_HS_HOA As String
    End Structure
    ''' <summary>
    ''' Four parallel groups, each with a start time and long, short, custom and custom-short
    ''' descriptions. Defaut and Int_Color_Set apply to the whole set named Int_Name.
    ''' </summary>
    Public Structure Int_Times_Struc
        Dim Int_Name As String
        Dim Defaut As Boolean
        Dim Int_Color_Set As String
        Dim AM_Start_Time As Date
        Dim AM_Long_Desc As String
        Dim AM_Short_Desc As String
        Dim AM_Custom_Desc As String
        Dim AM_Custom_Shrt_Desc As String
        Dim PM_Start_Time As Date
        Dim PM_Long_Desc As String
        Dim PM_Short_Desc As String
        Dim PM_Custom_Desc As String
        Dim PM_Custom_Shrt_Desc As String
        Dim SP_Start_Time As Date
        Dim SP_Long_Desc As String
        Dim SP_Short_Desc As String
        Dim SP_Custom_Desc As String
        Dim SP_Custom_Shrt_Desc As String
        Dim HS_Start_Time As Date
        Dim HS_Long_Desc As String
        Dim HS_Short_Desc As String
        Dim HS_Custom_Desc As String
        Dim HS_Custom_Shrt_Desc As String
    End Structure
    Public Structure Prescribers_Struc
        Implements IComparable(Of Prescribers_Struc)
        Dim Presc_ID As Integer
        Dim Prescriber_Title As Integer
        Dim Prescriber_FirstName As String
        Dim Prescriber_LastName As String
        Dim Prescriber_Adr1 As String
        Dim Prescriber_Adr2 As String
        Dim Prescriber_City As String
        Dim Prescriber_State As String
        Dim Prescriber_Zip As String
        Dim Prescriber_Phone As String
        Dim Prescriber_Fax As String
        Dim Prescriber_eMail As String

        ''' <summary>
        ''' Prescribers sort as the configuration lists them, "Last, First" (Prescribers.Sort()).
        ''' </summary>
        Public Function CompareTo(Other As Prescribers_Struc) As Integer Implements IComparable(Of Prescribers_Struc).CompareTo
            ' The names are joined as 'Last, First', so last names decide the order and first
            ' names break ties. The & operator turns a Nothing part into empty text, so no part
            ' throws; the comparison is culture-sensitive.
            Return String.Compare(Prescriber_LastName & ", " & Prescriber_FirstName, Other.Prescriber_LastName & ", " & Other.Prescriber_FirstName)
        End Function
    End Structure
    ''' <summary>
    ''' A fuller prescriber record than Prescribers_Struc, adding a middle initial, full and
    ''' original full names, and a Valid_Info flag that defaults to False. It defines no sort order.
    ''' </summary>
    Public Structure Prescriber_Info_Struc
        Dim Presc_ID As Integer
        Dim Prescriber_Title As Integer
        Dim Prescriber_FirstName As String
        Dim Prescriber_MI As String
        Dim Prescriber_LastName As String
        Dim Prescriber_FullName As String
        Dim Original_Full_Name As String
        Dim Prescriber_Adr1 As String
        Dim Prescriber_Adr2 As String
        Dim Prescriber_City As String
        Dim Prescriber_State As String
        Dim Prescriber_Zip As String
        Dim Prescriber_Phone As String
        Dim Prescriber_Fax As String
        Dim Prescriber_eMail As String
        Dim Valid_Info As Boolean
    End Structure
    ''' <summary>
    ''' One field's display and section titles. Detailed_Config_Struc.Field_Titles keeps a list of
    ''' these for each configuration.
    ''' </summary>
    Public Structure Field_Titles_Struc
        Dim Field_Name As String
        Dim Show_Name As String
        Dim Section As String
        Dim Avail As Boolean
        Dim Label_Title As String
        Dim MAR_MOR_Title As String
        Dim MDC_MVR_Title As String
        Dim POS_Title As String
        Dim RXLIST_Profile_Title As String
        Dim SNList_Title As String
    End Structure
    ''' <summary>
    ''' One field that differs between two records, as DetailedCompare returns it.
    ''' </summary>
    Public Class Variance
        ''' <summary>
        ''' Prop is the field name taken from FieldInfo.Name. valA comes from DetailedCompare's
        ''' first argument and valB from its second, after any date trimming.
        ''' </summary>
        Public Prop As String
        Public valA As Object
        Public valB As Object
    End Class
    Public Structure HL7_Facility_Struc
        Dim Facility_Id As String
        Dim Server As String
        Dim Active As Boolean
    End Structure
    ''' <summary>
    ''' Facilities is Nothing in a new instance, and Valid_Config defaults to False until it is set.
    ''' </summary>
    Public Structure HL7_Config_Struc
        Dim Use_DB_Desc As Boolean
        Dim Drug_Name As String
        Dim ALL_MEDS As Boolean
        Dim Refill_Hold As Boolean
        Dim Log_Level As Integer
        Dim Log_Size As Integer
        Dim Data_Dir As String
        Dim HL7_Files_Dir As String
        Dim HL7_Processed_Files As String
        Dim Valid_Config As Boolean
        Dim Fill_List As Boolean
        Dim Frequency_Code_Skip As String
        Dim Facilities As List(Of HL7_Facility_Struc)
        Dim Expired_Retention As Integer
    End Structure

    Public Structure CustomSet_Item_Struc
        Dim Set_No As Integer        'Unique ID that identifies LocX_Y_size value pair
        Dim Section As String       'Indicates if entry pertains to Header or Cell Values
        Dim Info As String          'Type of information i.e. PatientName, Patient ADR1, etc.
        Dim Format As String
        Dim Loc_X As Integer         'Left Indent in pixels
        Dim Loc_Y As Integer         'Vertical location in Pixels
        Dim FontSize As Integer     'Size of Font
        Dim FontStyle As String     'Type of Font (Bold, Italic, Underline, etc)
        Dim FontName As String
        Dim Width As Integer
        Dim Max_Width As Integer
        Dim Justify As String
        Dim Texte As String

    End Structure

    ''' <summary>
    ''' Pairs the common settings with one Detailed_Config_Struc and one Reporting_Config_Struc,
    ''' while Full_Config_Struc holds lists of both.
    ''' </summary>
    Public Structure Config_Struc
        Dim Common As Common_Config_Struc
        Dim Std As Detailed_Config_Struc
        Dim Rpt As Reporting_Config_Struc
    End Structure
    ''' <summary>
    ''' The list-typed fields here (Prescribers, Facilities, Pharm_Info, Printer_List and others)
    ''' are references. Copying a Common_Config_Struc gives a second value that shares those lists
    ''' with the first.
    ''' </summary>
    Public Structure Common_Config_Struc
        Dim Debug_Active As Boolean
        Dim Production_Mode As Boolean
        Dim BirthDate_Reset As Boolean
        Dim Cannot_Download As Integer

        Dim Support_Userids As String
        Dim Pharm_ID As String
        Dim Pharm_Name As String
        Dim Pharm_Adr1 As String
        Dim Pharm_Adr2 As String
        Dim Pharm_City As String
        Dim Pharm_State As String
        Dim Pharm_State_Print As Integer
        Dim Pharm_Zip As String
        Dim Pharm_Phone As String
        Dim Pharm_Fax As String
        Dim Pharm_DEA As String
        Dim Pharm_NPI As String
        Dim Pharmacist As List(Of String)
        Dim Pharm_eMail As String
        Dim Last_eMAR_Patient_Refresh As String
        Dim Last_eMAR_Pack_Refresh As String
        Dim Last_eMAR_NDC_Refresh As String

        ''' <summary>
        ''' The elements are Prescribers_Struc values, so Prescribers.Sort() uses their 'Last,
        ''' First' CompareTo.
        ''' </summary>
        Dim Prescribers As List(Of Prescribers_Struc)
        Dim Facilities As List(Of Facility_Struc)
        Dim Intake_Times As List(Of Int_Times_Struc)
        Dim Languages As List(Of Language_Struc)
        Dim Color_Sets As List(Of Color_Set_Struc)

        Dim Drug_Forms As List(Of Drug_Forms_Struc)
        Dim SIGS As List(Of SIGS_Struc)
        Dim Collect_Detail_Stats As Boolean
        Dim Collect_PTL_Stats As Boolean
        Dim Pick_to_Light_Colors As List(Of PTL_Qty_Color_Struc)
        Dim Visual_Filler_Aid_Colors As List(Of PTL_Qty_Color_Struc)
        Dim Visual_Filler_Color_Use As String
        Dim Visual_Filler_NDC_Chk As Boolean

        ''' <summary>
        ''' Held as a Byte, so only values from 0 to 255 fit.
        ''' </summary>
        Dim PTL_Brightness As Byte
        Dim PTL_NDC_Level As Integer
        Dim Backup_Check As Boolean
        Dim Backup_Frequency As String
        Dim Backup_Day As String
        Dim Backup_Folder As String
        Dim Backup_Time As String
        Dim Backup_Month As String
        Dim Backup_Copies As Integer
        Dim Backup_Drug_DB As Boolean
        Dim Backup_Pill_Photos As Boolean
        Dim Backup_Archive As Boolean
        Dim FTP_Port As Integer
        Dim FTP_User As String
        Dim FTP_Password As String
        Dim FTP_Log_Level As Integer
        Dim Comm_Folder As String
        Dim Active_Pharmacist As String
        Dim Retention_Period As Integer
        Dim Archive_Period As Integer
        Dim Archive_In_Progress As Boolean
        Dim Interface_Name As String
        Dim LogoFileName As String
        Dim ExtractFileName As String
        Dim Extract_Manual_Pick As String
        Dim Patient_Photo_Dir As String
        Dim Interface_Dups As Boolean
        Dim Manual_Int_Log As Boolean
        Dim MAX_Version As String
        Dim Version As String
        Dim Last_Version_Check As String
        Dim Last_Drug_Refresh As Date
        Dim Last_Photo_Refresh As Date
        Dim Man_Int_Main_Synchro As Boolean
        Dim ShowPrtSel As String
        Dim Prt_Preview As Integer
        Dim Interface_File_Type As String
        Dim Interface_Network As Boolean
        Dim Interface_DrugFile_Name As String
        Dim ExtractFile_Filter As String
        Dim DrugFile_Filter As String
        Dim ExtractFile_Path As String
        Dim DrugFile_Path As String
        Dim Security As Boolean
        Dim Security_Auto_Logoff As Integer
        Dim Security_Chars As Integer
        Dim Security_Number As Boolean
        Dim Security_Sepcial_Char As Boolean
        Dim Security_Upper_Lower As Boolean
        Dim Security_Revoke_Tries As Integer
        Dim Security_Force_PW_Change As Integer
        Dim Security_Double_Logon As Boolean
        Dim Security_No_Reuse_Cnt As Integer
        Dim Security_Consecutive As Integer
        Dim Security_Reprint_Function As Boolean
        Dim Security_Manual_Function As Boolean
        Dim Security_Config_Function As Boolean
        Dim Security_Logon_Function As Boolean
        Dim Security_Meds_Function As Boolean
        Dim Comm_Method As String
        Dim Zentaza_Service_URL As String
        Dim MAil_Userid As String
        Dim Mail_password As String
        Dim Machine_GUID As String
        Dim Static_Machine_GUID As String
        Dim Force_GUID As String
        Dim Force_GUID_Machine_Name As String
        Dim Always_Import As Boolean
        Dim Import_Option As String
        Dim Facility_EMAR_ID As List(Of String)
        Dim Presc_State_Format As Integer
        Dim Presc_View_Format As Integer
        Dim Icon_AM As String
        Dim Icon_PM As String
        Dim Icon_SP As String
        Dim Icon_HS As String
        Dim Icon_PRN As String
        Dim Use_Pill_Photos As Boolean
        Dim Use_Pick_to_Light As Boolean
        Dim Photos_WebCam As Boolean
        Dim Multi_User As String
        Dim Report_Defaults_Added As Boolean
        ''' <summary>
        ''' Entry 0 is the pharmacy of the flat Pharm_* fields (Pharm_No 0), then one entry per
        ''' store of the STORES table.
        ''' </summary>
        Dim Pharm_Info As List(Of Pharm_Info_Struc)
        Dim Active_Store As Integer
        Dim Comm_Method_Disabled As String
        Dim PTL_Photo As Integer
        Dim PTL_Mot_Mode As Integer
        Dim PTL_Delay As Integer
        Dim Camera_GUID As String
        Dim No_Ping As Boolean
        ''' <summary>
        ''' The printer settings (trays, offsets) of each configuration, in CFG_MGR order.
        ''' </summary>
        Dim Printer_List As List(Of Detailed_Config_Struc)
        Dim Patches_Info As String
        Dim Installation_Info As String
        Dim Last_Installation_Info As Date
        Dim History_Errors As Boolean
        Dim Archive_Errors As Boolean
        Dim Archive_Cleanup As Boolean
        Dim Backup_Alert As String
        Dim Alert_Pill_Photos As Integer
        Dim Alert_Drug_DB As Integer
    End Structure
    Public Structure Full_Config_Struc
        Dim Common As Common_Config_Struc
        ''' <summary>
        ''' Std and Rpt hold one entry per configuration, while Config_Struc holds a single entry of
        ''' each.
        ''' </summary>
        Dim Std As List(Of Detailed_Config_Struc)
        Dim Rpt As List(Of Reporting_Config_Struc)
        Dim HL7 As HL7_Config_Struc
    End Structure
    ''' <summary>
    ''' Settings for one named configuration. The tray members are text, and Field_Titles is a list
    ''' reference that stays Nothing in a new instance.
    ''' </summary>
    Public Structure Detailed_Config_Struc
        Dim Config_Name As String
        Dim WithMed As Boolean
        Dim Print_Rpt As Boolean
        Dim Cell_Text As Boolean
        Dim Cell_Logo As Boolean
        Dim Logo_Header As Boolean
        Dim Cell_Nothing As Boolean
        Dim Int_Time_Text As Boolean
        Dim Int_Time_Icon As Boolean
        Dim Int_Time_Nothing As Boolean

        Dim FilterName As String
        Dim Photo_Hdr As Boolean
        Dim Error_View_Mode As Integer
        Dim Compressed As Boolean
        Dim Compress_Mode As String
        Dim Label_32_Days As Boolean
        Dim Weekly_32 As Boolean
        Dim Folding_Labels As Boolean
        Dim Top_Label_Id As Boolean
        Dim Int_Times_Separate_Label As Boolean
        Dim Allow_Non_Continuous_Label As Boolean
        Dim Unused_Bottom As Boolean
        Dim Pack_2D As Boolean
        Dim Pack_Pharmacist As Boolean

        Dim Use_Color_Compress As Boolean
        Dim Use_Color_Std As Boolean
        Dim Use_Color_Reports As Boolean
        Dim Use_Color_PRN As Boolean
        Dim Color_Reduce As Boolean
        Dim Force_Db_Desc As Boolean
        Dim Print_Brand As Boolean
        Dim Gen_Text As String
        Dim Page_Count As Boolean
        Dim Patient_Bot_Label As Boolean
        Dim Serial_No As Boolean
        Dim Serial_Length As String
        Dim Serial_Numbering As String


        Dim Color_Tray As String
        Dim Yellow_Blue_Tray As String
        Dim Days_8_White_Tray As String
        Dim Days_8_Yellow_Tray As String
        Dim Days_8_Orange_Tray As String
        Dim Days_8_Blue_Tray As String
        Dim Days_8_Color_Tray As String
        Dim Days_8_YB_Tray As String
        Dim Prn_Tray As String
        Dim Plain_Tray As String
        Dim Days7_Color_Fold_Tray As String
        Dim Days7_White_Fold_tray As String

        Dim Offset_Right As Integer
        Dim Offset_Down As Integer
        Dim Rpt_Offset_Down As Integer
        Dim Rpt_Offset_Right As Integer
        Dim Expiry_Period As Integer
        Dim Expiry_Period_PRN As Integer
        Dim Expiry_CalcDate As Integer
        Dim Date_Format As Integer
        Dim Expiry_Within_cell As String
        Dim Expiry_On_HDR As String
        Dim Med_Batch_Cell As Boolean

        Dim MEd_Expiry_Cell As Boolean
        Dim MEd_Imprint_Cell As Boolean
        Dim Med_Mfg_Cell As Boolean
        Dim Med_Presc_Cell As Boolean
        Dim RxNo_Cell As Boolean
        Dim Photo_Cell As Boolean
        Dim Numbers_Cell As Boolean
        Dim Instructions_Cell As Boolean
        Dim Top_Hdr_Caps As String
        Dim Header_Shading As Integer
        Dim Grid_Hdr_Caps As String
        Dim Grid_Font_Size As Integer
        Dim Instr_Language As Integer
        Dim CSA_Highlight As Integer
        Dim Show_HD_Icon As Integer
        Dim CSA_Color As String
        Dim Blister_Caps As String
        Dim Hdr_Format As String
        Dim HDR_Grid_Caution As Boolean
        Dim Med_Prefix As String

        Dim Total_Pill_Qty As Boolean
        Dim PRN_Numbers As Boolean
        Dim PRN_28_Days As Boolean
        Dim PRN_Asis_Desc As Boolean
        Dim PRN_Std_Hdr As Boolean
        Dim PRN_Numbering As String
        Dim PRN_Number_Order As String
        Dim NbDays_Default As Integer
        Dim Monthly_Fill As Boolean
        Dim Sort_Seq As Integer
        Dim Smallest_Font_Size As Integer
        Dim Blister_Limit_Meds As Integer
        Dim Blister_Meds_Format As String
        Dim Man_Int_Allow_Profile As Boolean
        Dim Man_Int_Allow_Treatment As Boolean

        Dim User_Defined_Set_Name As String
        Dim Field_Titles As List(Of Field_Titles_Struc)
    End Structure
    ''' <summary>
    ''' Dflt_Config is a String here, while Cfg_Mgr_Struc keeps its default mark as a Boolean, so
    ''' the two need a conversion between them.
    ''' </summary>
    Public Structure CfgMgr_Item_Struc
        Dim Config_No As Integer
        Dim Config_Name As String
        Dim Dflt_Config As String
    End Structure
    Public Structure Cfg_Mgr_Struc
        Dim Cfg_No As Integer
        Dim Cfg_Name As String
        Dim Cfg_Default As Boolean
    End Structure
    ''' <summary>
    ''' Blister_Color uses System.Drawing.Color, the reason that namespace is imported.
    ''' Blister_Details is Nothing until a list of Blister_Detail_Struc entries is created.
    ''' </summary>
    Public Structure Blister_Struc
        Dim Pack_Guid As String
        Dim Blister_Guid As String
        Dim Blister_No As Integer
        Dim Blister_Date As String
        Dim Intake_Hour As String
        Dim TP As Integer
        Dim Blister_Color As Color
        Dim Blister_Details As List(Of Blister_Detail_Struc)

    End Structure
    ''' <summary>
    ''' Qty is a Single, so fractional quantities such as 0.5 are kept. PACK_GUID and Blister_GUID
    ''' carry the same GUID text as the matching Blister_Struc fields.
    ''' </summary>
    Public Structure Blister_Detail_Struc
        Dim PACK_GUID As String
        Dim Blister_GUID As String
        Dim Med_No As Integer
        Dim CaseNo As Integer
        Dim Blister_Date As String
        Dim Intake_Hour As String
        Dim NDC As String
        Dim Drug_Name As String
        Dim RxNo As String
        Dim Drug_Form As String
        Dim Qty As Single
        Dim SIG_No As Integer
    End Structure
    ''' <summary>
    ''' FirstDay and Fill_Date are held both as Date values and as text in FirstDay_Text and
    ''' Fill_Date_Text. Nothing here keeps each pair in step, so code that sets one must set the
    ''' other.
    ''' </summary>
    Public Structure F_Line_Struc
        Dim FileNo As String
        Dim LastName As String
        Dim FirstName As String
        Dim BirthName As String
        Dim BirthDate As String
        Dim Adr1 As String
        Dim Adr2 As String
        Dim City As String
        Dim State As String
        Dim Zip As String
        Dim Phone As String
        Dim FirstDay As Date
        Dim FirstDay_Text As String
        Dim Fill_Date As Date
        Dim Fill_Date_Text As String
        Dim NbDays As Integer
        Dim Language As String
        Dim Location As String
        Dim Facility As String
        Dim Allergies As String
        Dim Diagnosis As String
        Dim Other As String
        Dim Comments As String
        Dim Gender As String
        Dim Patient_Doctor As String
        Dim Patient_Dr_ID As Integer
        Dim Custom_Intake_Times As String
        Dim Custom_Print_Set As String
        Dim Specific_Config As String
        Dim AM_Receive_Time As String
        Dim PM_Receive_Time As String
        Dim SP_Receive_Time As String
        Dim HS_Receive_Time As String
        Dim Skip_First_Intakes As Integer
        Dim Add_Skip_Dose_End_Of_Cylce As Boolean
        Dim MI_IDNO As Integer
        Dim Guid As String

    End Structure

    Public Structure Del_Pack_Struc
        Dim PACK_GUID As String
        Dim Pack_ID As String
        Dim Call_Tstmp As String
    End Structure
    ''' <summary>
    ''' IDNO is a String here, while Patient_Info_Struc keeps IDNO as an Integer, so matching the
    ''' two needs a conversion.
    ''' </summary>
    Public Structure Location_Info_Struc
        Dim IDNO As String
        Dim Loc As String
    End Structure
    Public Structure Language_Info_Struc
        Dim Abbrev As String
        Dim Full As String
        Dim Culture As String
    End Structure
    Public Structure MVR_Gen_Struc
        Dim File As String
        Dim Fline As String
        Dim Facility As String
        Dim Label_Type As String
    End Structure
    Public Structure MDC_Gen_Struc
        Dim File As String
        Dim Fline As String
        Dim Label_Type As String
    End Structure
    ''' <summary>
    ''' Positions and sizes are Singles, while font style, orientation, colour and alignment are
    ''' kept as text.
    ''' </summary>
    Public Structure Hist_Printout_Struc
        Dim Print_Type As String
        Dim FontName As String
        Dim FontSize As Integer
        Dim FontStyle As String
        Dim Loc_X As Single
        Dim Loc_Y As Single
        Dim Loc_X2 As Single
        Dim Loc_Y2 As Single
        Dim Text As String
        Dim Width As Single
        Dim Height As Single
        Dim Orientation As String
        Dim Couleur As String
        Dim Alignment As String
    End Structure
    ''' <summary>
    ''' Infos is a list reference that stays Nothing in a new instance. Copies of this structure
    ''' share the same list.
    ''' </summary>
    Public Structure Hist_Page_List_Struc
        Dim Infos As List(Of Hist_Printout_Struc)
        Dim Section_Height As Integer
        Dim Patient_Name As String
        Dim Orig_Type As String
        Dim Orig_Paper As String
        Dim Orig_F_Line As String
    End Structure
#Region "Dispensers 2024"
    ''' <summary>
    ''' Five numbered slots line up by suffix: each holds a start, end and delay time as text, a
    ''' schedule name and an Integer colour. The list members are Nothing until they are created.
    ''' </summary>
    Public Structure Dispense_Config_Struc
        Dim start_time1 As String
        Dim start_time2 As String
        Dim start_time3 As String
        Dim start_time4 As String
        Dim start_time5 As String
        Dim end_time1 As String
        Dim end_time2 As String
        Dim end_time3 As String
        Dim end_time4 As String
        Dim end_time5 As String
        Dim delay_time1 As String
        Dim delay_time2 As String
        Dim delay_time3 As String
        Dim delay_time4 As String
        Dim delay_time5 As String
        Dim schedule_name1 As String
        Dim schedule_name2 As String
        Dim schedule_name3 As String
        Dim schedule_name4 As String
        Dim schedule_name5 As String
        Dim schedule_color1 As Integer
        Dim schedule_color2 As Integer
        Dim schedule_color3 As Integer
        Dim schedule_color4 As Integer
        Dim schedule_color5 As Integer
        Dim display_time_format As Integer
        ''' <summary>
        ''' exception_lst and prn_reason_lst are LinkedList instances, so they are walked in order
        ''' and cannot be indexed by position.
        ''' </summary>
        Dim exception_lst As LinkedList(Of Reason_struct)
        Dim prn_reason_lst As LinkedList(Of Reason_struct)
        Dim schedule_lst As List(Of Schedule_struct)
        Dim location_lst As List(Of Location_Struct)
        Dim unit_lst As List(Of Unit_Struct)
        Dim loc_unit_lst As List(Of Loc_By_Unit_Struct)
        Dim user_unit_lst As List(Of User_By_Unit_Struct)
        Dim Retention_Period As Integer
        Dim other_med_process As String
        Dim last_other_gen_date As String
        Dim unit_management_process As String
        ''' <summary>
        ''' Common is a separate value whose members share names with Common_Config_Struc. Nothing
        ''' here copies settings between the two, though a Pharmacist list assigned to both would be
        ''' shared.
        ''' </summary>
        Dim Common As Dispenser_Common_Config_Struc
    End Structure
    Public Structure Dispenser_Common_Config_Struc
        Dim Pharm_Name As String
        Dim Pharm_Adr1 As String
        Dim Pharm_Adr2 As String
        Dim Pharm_City As String
        Dim Pharm_State As String
        Dim Pharm_State_Print As Integer
        Dim Pharm_Zip As String
        Dim Pharm_Phone As String
        Dim Pharm_Fax As String
        Dim Pharmacist As List(Of String)
        Dim Pharm_eMail As String
        Dim ShowPrtSel As String
    End Structure
    ''' <summary>
    ''' Bed, room, floor and building are text; Loc_Id is the key that Loc_By_Unit_Struct pairs with
    ''' a Unit_Id.
    ''' </summary>
    Public Structure Location_Struct
        Dim Loc_Id As Integer
        Dim Bed_No As String
        Dim Room_No As String
        Dim Floor_No As String
        Dim Building_No As String
    End Structure
    Public Structure Loc_By_Unit_Struct
        Dim Unit_Id As Integer
        Dim Loc_Id As Integer
    End Structure
#End Region
End Class

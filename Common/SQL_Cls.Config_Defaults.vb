Imports Non_SQL
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient

Partial Public Class SQL_Cls
    Implements IDisposable

#Region "Handling Config Files "
    ''' <summary>
    ''' Cfg.Field_Titles must already be a list, as it is read without a Nothing check. Cfg is
    ''' changed in place through ByRef and also returned, so callers may use either.
    ''' </summary>
    Public Function STD_Config_Add_Defaults(ByRef Cfg As Detailed_Config_Struc) As Detailed_Config_Struc

        ' And/Or do not short-circuit, so every comparison is evaluated. A Nothing
        ' Expiry_Within_cell compares as an empty string and leaves the PRN period unchanged.
        If Cfg.Expiry_Period_PRN = 0 And (Cfg.Expiry_Within_cell = "PRN" Or Cfg.Expiry_Within_cell = "BOTH") Then Cfg.Expiry_Period_PRN = Cfg.Expiry_Period
        ' Fld is one reusable variable: each block overwrites the fields it names and then adds
        ' Fld. Any field a block leaves alone, such as Section or Avail, keeps the value from an
        ' earlier entry. An empty input list ends with 51 entries: 41 from the default block and
        ' 10 from the presence checks further down.
        Dim Fld As Field_Titles_Struc

        ' The full default set is written only into an empty list; a partial list is topped up
        ' only by the checks below.
        If Cfg.Field_Titles.Count = 0 Then
            ' Every block sets Show_Name first because the title lines below read it; setting it
            ' after them would build the titles from the previous entry's name. For Tg the derived
            ' values are Label_Title "Tg" and every other title "Tg:".
            Fld.Show_Name = "Tg"
            Fld.Field_Name = "TAG"
            ' Section "M" is set only here, so it applies to each entry up to HS HOA; Patient
            ' Doctor switches it to "P" and Serial Number switches it to "O".
            Fld.Section = "M"
            Fld.Label_Title = Fld.Show_Name
            ' The colon titles are built by concatenation, so each entry stays in step with its
            ' Show_Name unless its block assigns a fixed string instead.
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name & ":"
            Fld.SNList_Title = Fld.Show_Name & ":"
            ' Avail True likewise carries forward until the HOA block sets it to False.
            Fld.Avail = True
            Cfg.Field_Titles.Add(Fld)
            ' Form sets neither Section nor Avail, so it takes "M" and True from the Tg block; the
            ' same holds for each block up to HOA.
            Fld.Show_Name = "Form"
            Fld.Field_Name = "DRUG_FORM"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name 'Its in a columnar table
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Drug Name"
            Fld.Field_Name = "DRUG_NAME"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            ' The MDC/MVR title is a fixed string rather than derived from Show_Name;
            ' ORIG_DRUG_NAME uses the same "Med Name:" text.
            Fld.MDC_MVR_Title = "Med Name:"
            ' The POS and RXLIST titles for Drug Name carry no colon, unlike most POS titles.
            Fld.POS_Title = Fld.Show_Name
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Description"
            Fld.Field_Name = "DRUG_DESC"
            ' The Label and RXLIST titles here read "Drug Description" while Show_Name is only
            ' "Description"; ORIG_DRUG_DESC repeats this pattern.
            Fld.Label_Title = "Drug Description"
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = "Drug Description"
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "NDC Code"
            Fld.Field_Name = "NDC_CODE"
            Fld.Label_Title = Fld.Show_Name
            ' Every NDC title except Label and SNList is a fixed string, so editing Show_Name does
            ' not change them.
            Fld.MAR_MOR_Title = "NDC:"
            ' The leading space in this title is part of the stored value.
            Fld.MDC_MVR_Title = " NDC No:"
            Fld.POS_Title = "NDC:"
            Fld.RXLIST_Profile_Title = "NDC"
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Ref"
            Fld.Field_Name = "REFILLS"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Prescriber"
            Fld.Field_Name = "PRESCRIBER"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Instructions"
            Fld.Field_Name = "INSTRUCTIONS"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Batch"
            Fld.Field_Name = "BATCH"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Expiry"
            Fld.Field_Name = "EXPIRY"
            Fld.Label_Title = Fld.Show_Name
            ' Fixed strings like this one keep their own spacing around the colon and are not
            ' rebuilt from Show_Name.
            Fld.MAR_MOR_Title = "Expiry :"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Side Effects"
            Fld.Field_Name = "SIDE_EFFECTS"
            Fld.Label_Title = Fld.Show_Name
            ' The MAR/MOR and POS titles are fixed strings whose wording differs from Show_Name,
            ' so they stay as written if Show_Name is edited.
            Fld.MAR_MOR_Title = "Side_Effects : "
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = "Side Effects : "
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Cautionary Statement"
            Fld.Field_Name = "RX_CAUTION"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Qty"
            Fld.Field_Name = "RX_QTY"
            Fld.Label_Title = Fld.Show_Name
            ' Qty has its own fixed MAR/MOR and POS titles; Label, MDC/MVR, RXLIST and SNList
            ' follow Show_Name.
            Fld.MAR_MOR_Title = "Qty : "
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = "Qty:"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Tot Qty"
            Fld.Field_Name = "TOT_QTY"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Sched"
            Fld.Field_Name = "CSA_SCHED"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Rx"
            Fld.Field_Name = "RX_NO"
            Fld.Label_Title = Fld.Show_Name
            ' Only the MAR/MOR title differs here, as "Rx #:"; the rest follow the Show_Name
            ' pattern.
            Fld.MAR_MOR_Title = "Rx #:"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Brand"
            Fld.Field_Name = "BRAND"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Generic"
            Fld.Field_Name = "GENERIC"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Main Indication"
            Fld.Field_Name = "MAIN_IND"
            Fld.Label_Title = Fld.Show_Name
            ' The MAR/MOR title is shortened to "Mn Ind:" while the other titles use the full
            ' Show_Name.
            Fld.MAR_MOR_Title = "Mn Ind:"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Mf"
            Fld.Field_Name = "MANUFACTURER"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            ' The RXLIST title is "Mfg", the one title in this block that differs from "Mf".
            Fld.RXLIST_Profile_Title = "Mfg"
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Imprint"
            Fld.Field_Name = "IMPRINT"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Start Date"
            Fld.Field_Name = "RX_START"
            Fld.Label_Title = Fld.Show_Name
            ' The MAR/MOR and MDC/MVR titles for Start Date and End Date are fixed strings; the
            ' MDC/MVR ones put "Rx" in front of the Show_Name.
            Fld.MAR_MOR_Title = "From : "
            Fld.MDC_MVR_Title = "Rx Start Date:"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "End Date"
            Fld.Field_Name = "RX_END"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = "to : "
            Fld.MDC_MVR_Title = "Rx End Date:"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "HOA"
            Fld.Field_Name = "HOA"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            ' Avail is set False before this Add, so HOA and the eleven entries after it, through
            ' HS HOA, are added unavailable.
            Fld.Avail = False
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Med No"
            Fld.Field_Name = "MED_NO"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Orig Drug Name"
            Fld.Field_Name = "ORIG_DRUG_NAME"
            ' The label title matches DRUG_NAME's, so both print as "Drug Name" on labels.
            Fld.Label_Title = "Drug Name"
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = "Med Name:"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            ' Show_Name is not unique: "Description" is shared with DRUG_DESC and
            ' "Instructions" with INSTRUCTIONS, so only Field_Name tells these entries apart.
            Fld.Show_Name = "Description"
            Fld.Field_Name = "ORIG_DRUG_DESC"
            Fld.Label_Title = "Drug Description"
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = "Drug Description"
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Instructions"
            Fld.Field_Name = "ORIG_INSTR"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            ' Orig Rx Date is added unavailable like the rest of this run and follows the plain
            ' title pattern.
            Fld.Show_Name = "Orig Rx Date"
            Fld.Field_Name = "ORIG_RX_DATE"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Morn"
            Fld.Field_Name = "INTAKE_CODE"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Profile Only"
            Fld.Field_Name = "PROFILE_ONLY"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            ' The four HOA variants AM, PM, SP and HS are separate entries, each added with Avail
            ' False.
            Fld.Show_Name = "AM HOA"
            Fld.Field_Name = "AM_HOA"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "PM HOA"
            Fld.Field_Name = "PM_HOA"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "SP HOA"
            Fld.Field_Name = "SP_HOA"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "HS HOA"
            Fld.Field_Name = "HS_HOA"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Patient Doctor"
            Fld.Field_Name = "PATIENT_DOCTOR"
            ' Section becomes "P" here and stays so for Allergies, Diagnosis, Other Info and
            ' Comments.
            Fld.Section = "P"
            Fld.Label_Title = Fld.Show_Name
            ' The MAR/MOR title is the fixed text "Treating Doctor : ", not derived from
            ' Show_Name.
            Fld.MAR_MOR_Title = "Treating Doctor : "
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            ' This is set before the Add, so Patient Doctor and everything after it are
            ' available again.
            Fld.Avail = True
            Cfg.Field_Titles.Add(Fld)
            ' Allergies is added in section "P" with Avail True, both inherited from the Patient
            ' Doctor block.
            Fld.Show_Name = "Allergies"
            Fld.Field_Name = "ALLERGIES"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = "Allergies : "
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            ' RXLIST titles in this section vary: Patient Doctor has no colon, Allergies uses a
            ' spaced colon, and Diagnosis onward use Show_Name plus a colon.
            Fld.RXLIST_Profile_Title = "Allergies :"
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Diagnosis"
            Fld.Field_Name = "DIAGNOSIS"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = "Diagnosis : "
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name & ":"
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Other Info"
            Fld.Field_Name = "PATIENT_OTHER"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = "Other Info : "
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name & ":"
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Comments"
            Fld.Field_Name = "PATIENT_COMMENTS"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name & ":"
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            ' Section is switched to "O" before the name is set; Serial Number is the only default
            ' entry in that section.
            Fld.Section = "O"
            Fld.Show_Name = "Serial Number"
            Fld.Field_Name = "SERIAL_NUMBER"
            ' This is the only default Label_Title that ends in a colon.
            Fld.Label_Title = "Serial:"
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name & ":"
            Fld.SNList_Title = Fld.Show_Name & ":"
            ' Serial Number is the last default entry, so after this Fld still holds Section "O"
            ' and Avail True.
            Cfg.Field_Titles.Add(Fld)
        End If

        ' These checks run for every config, including one just filled above, so a fresh list
        ' gets these entries appended after Serial Number.
        Dim FoundFirstDate As Boolean = False
        ' The scan covers every entry, since And evaluates both tests and the loop has no early
        ' exit; a later match simply sets the flag again.
        For i As Integer = 0 To Cfg.Field_Titles.Count - 1
            ' Presence is keyed on Show_Name and Section together, so an entry whose Show_Name
            ' is changed is not recognised here and another FIRST_DATE entry is appended.
            If Cfg.Field_Titles.Item(i).Show_Name = "First Date" And Cfg.Field_Titles.Item(i).Section = "M" Then FoundFirstDate = True
        Next
        ' A missing First Date entry is appended after whatever the list already holds, so it
        ' follows all existing entries.
        If FoundFirstDate = False Then
            ' Section and Avail are set explicitly because Fld holds whatever the last default
            ' entry left, or empty values if the defaults block was skipped.
            Fld.Section = "M"
            Fld.Avail = True
            ' The Show_Name "First Date" and section "M" must stay as they are, since the check
            ' above looks for exactly that pair.
            Fld.Show_Name = "First Date"
            Fld.Field_Name = "FIRST_DATE"
            ' First Date follows the common pattern: Label and RXLIST titles are "First Date", the
            ' rest are "First Date:".
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
        End If

        ' The flag still holds the First Date result, so it is reset before being reused for the
        ' LNG_INSTR check; from here on its name no longer matches what it tracks.
        FoundFirstDate = False
        For i As Integer = 0 To Cfg.Field_Titles.Count - 1
            ' This check keys on Field_Name because Show_Name "Instructions" is also used by
            ' INSTRUCTIONS and ORIG_INSTR, so a Show_Name test would match those instead.
            If Cfg.Field_Titles.Item(i).Field_Name = "LNG_INSTR" And Cfg.Field_Titles.Item(i).Section = "M" Then
                ' An LNG_INSTR entry in section "M" that is available leaves the flag True, so
                ' nothing is appended; the loop still scans the remaining entries.
                FoundFirstDate = True
                If Cfg.Field_Titles.Item(i).Avail = False Then '<< this was a previous error
                    ' Clearing the flag here is what makes the block below run for an entry that
                    ' was found.
                    FoundFirstDate = False
                    ' Exit For right after RemoveAt matters because the For bound was
                    ' evaluated once at loop start; carrying on would read past the shortened
                    ' list. Only the first unavailable LNG_INSTR met is removed, and the
                    ' replacement below goes to the end of the list, so its position changes.
                    Cfg.Field_Titles.RemoveAt(i)
                    Exit For
                End If
            End If
        Next
        ' The flag is False either when no LNG_INSTR exists or when an unavailable one was
        ' just removed; both cases append a fresh, available entry.
        If FoundFirstDate = False Then
            ' Avail is set here because, when the default block was skipped, Fld may not yet hold
            ' True.
            Fld.Avail = True '<< this was a previous error
            Fld.Section = "M"
            Fld.Show_Name = "Instructions"
            ' A fresh list thus holds three entries shown as "Instructions": INSTRUCTIONS,
            ' ORIG_INSTR and this one.
            Fld.Field_Name = "LNG_INSTR"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
        End If

        ' Resetting is required because the flag may still be True from the LNG_INSTR check.
        FoundFirstDate = False
        For i As Integer = 0 To Cfg.Field_Titles.Count - 1
            ' Only Custom1 is looked for; if it exists, Custom2 and Custom3 are not added even
            ' when they are absent.
            If Cfg.Field_Titles.Item(i).Show_Name = "Custom1" And Cfg.Field_Titles.Item(i).Section = "M" Then FoundFirstDate = True
        Next
        If FoundFirstDate = False Then
            ' Section and Avail are set once for Custom1 and carry over to Custom2 and Custom3,
            ' which set neither.
            Fld.Section = "M"
            Fld.Avail = True
            ' Custom1 is appended only as a group with Custom2 and Custom3, so a fresh list gets
            ' all three in order at the end.
            Fld.Show_Name = "Custom1"
            Fld.Field_Name = "CUSTOM1"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Custom2"
            Fld.Field_Name = "CUSTOM2"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Custom3"
            Fld.Field_Name = "CUSTOM3"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
        End If

        ' The same reset pattern applies before each remaining presence check.
        FoundFirstDate = False
        For i As Integer = 0 To Cfg.Field_Titles.Count - 1
            ' NDC Custom1 alone gates all three NDC custom entries, and it must be in section
            ' "O" to count.
            If Cfg.Field_Titles.Item(i).Show_Name = "NDC Custom1" And Cfg.Field_Titles.Item(i).Section = "O" Then FoundFirstDate = True
        Next
        If FoundFirstDate = False Then
            ' These three entries go into section "O" with Avail True, set once and shared by all
            ' three blocks.
            Fld.Section = "O"
            Fld.Avail = True
            ' NDC Custom1 is the name tested above; renaming it, or moving it out of section "O",
            ' adds all three NDC entries again on the next call.
            Fld.Show_Name = "NDC Custom1"
            Fld.Field_Name = "NDC_CUSTOM1"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "NDC Custom2"
            Fld.Field_Name = "NDC_CUSTOM2"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "NDC Custom3"
            Fld.Field_Name = "NDC_CUSTOM3"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
        End If

        FoundFirstDate = False
        For i As Integer = 0 To Cfg.Field_Titles.Count - 1
            ' HD_Group gates both HD_GROUP and HD_YESNO; a list holding HD_Group without
            ' Hazardous stays that way.
            If Cfg.Field_Titles.Item(i).Show_Name = "HD_Group" And Cfg.Field_Titles.Item(i).Section = "O" Then FoundFirstDate = True
        Next
        If FoundFirstDate = False Then
            ' HD_Group and Hazardous share Section "O" and Avail True from these two lines;
            ' Hazardous stores Field_Name HD_YESNO.
            Fld.Section = "O"
            Fld.Avail = True
            ' Show_Name "HD_Group" is the key the check above looks for, so renaming it would add
            ' the pair again on the next call.
            Fld.Show_Name = "HD_Group"
            Fld.Field_Name = "HD_GROUP"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
            Fld.Show_Name = "Hazardous"
            Fld.Field_Name = "HD_YESNO"
            Fld.Label_Title = Fld.Show_Name
            Fld.MAR_MOR_Title = Fld.Show_Name & ":"
            Fld.MDC_MVR_Title = Fld.Show_Name & ":"
            Fld.POS_Title = Fld.Show_Name & ":"
            Fld.RXLIST_Profile_Title = Fld.Show_Name
            Fld.SNList_Title = Fld.Show_Name & ":"
            Cfg.Field_Titles.Add(Fld)
        End If

        ' The same Cfg that was changed through ByRef is returned.
        Return Cfg
    End Function
    ''' <summary>
    ''' Turns pipe-delimited field lines into report column settings. Lines with 7 or more parts
    ''' read name, width, font, size and style from indexes 1, 3, 4, 5 and 6. Lines with exactly
    ''' 6 parts read them from indexes 1 to 5. Index 0, and index 2 in the longer form, are
    ''' ignored.
    ''' </summary>
    Public Function Config_Create_Report_Fields(ByVal FieldList As List(Of String)) As List(Of Report_Fields_Struc)
        ' Assigning to the function name creates the list that each parsed line is added to and
        ' that the Return below hands back. An empty FieldList yields an empty list, and a Nothing
        ' FieldList throws at Count.
        Config_Create_Report_Fields = New List(Of Report_Fields_Struc)
        ' All five fields set below are reassigned for each line, so no value carries over
        ' between lines.
        Dim Fld As Report_Fields_Struc
        ' Lines that split into fewer than 6 parts, a blank line included, match neither branch
        ' and are skipped without notice.
        For i As Integer = 0 To FieldList.Count - 1
            ' VB Split keeps empty parts, so "X||120|Arial|9|Bold" still has 6 parts and gives an
            ' empty Field_Name.
            Dim Flds() As String = Split(FieldList(i), "|")
            ' "X|DRUG_NAME|Y|120|Arial|9|Bold" gives DRUG_NAME, width 120, Arial, size 9,
            ' Bold; "X|DRUG_NAME|120|Arial|9|Bold" gives the same.
            If Flds.Length >= 7 Then
                ' Lines with 8 or more parts also take this branch, and parts past index 6 are
                ' dropped.
                Fld.Field_Name = Flds(1)
                ' CInt throws on non-numeric text, which ends the whole call with no partial
                ' list returned; a value such as "12.5" is rounded to an even integer, giving
                ' 12.
                Fld.Field_Width = CInt(Flds(3))
                ' The font name is taken as given, including any spaces around it.
                Fld.Field_Font = Flds(4)
                ' Font size goes through CInt too, so it fails and rounds the same way as the
                ' width.
                Fld.Font_Size = CInt(Flds(5))
                ' Font_Style is kept as raw text; this method does not check it against any style
                ' names.
                Fld.Font_Style = Flds(6)
                Config_Create_Report_Fields.Add(Fld)
            ElseIf Flds.Length >= 6 Then
                Fld.Field_Name = Flds(1)
                ' Here index 2 is the width. The part count alone decides which layout is read,
                ' and no part is checked to be numeric before CInt.
                Fld.Field_Width = CInt(Flds(2))
                Fld.Field_Font = Flds(3)
                Fld.Font_Size = CInt(Flds(4))
                Fld.Font_Style = Flds(5)
                Config_Create_Report_Fields.Add(Fld)
            End If
        Next
        Return Config_Create_Report_Fields
    End Function
#End Region
    ''' <summary>
    ''' Looks up TRANSLATION in the TRANSLATE table for the given Term and Language. It returns the
    ''' first column of the first matching row, or Term itself when no row is found, the connection
    ''' does not open or the query throws. Each call opens its own connection through
    ''' OpenConnection2 and disposes it at the end.
    ''' </summary>
    Public Function Translate(ByVal Term As String, ByVal Language As String) As String
        ' Conns holds the connection and command used below; Conn.Close and Conns.Dispose are the
        ' cleanup calls made for them.
        Dim Conns As New SQL_Connectors(Connector_Level.One)
        ' Term is the result whenever the connection does not open or the query throws.
        Translate = Term
        ' Nothing below runs unless OpenConnection2 reports success, so a failed open falls
        ' straight through to Dispose with Translate still equal to Term.
        If OpenConnection2(Conns.Conn, Stats_DataBase, True, False) Then
            ' The command is created from Conns.Conn, so it runs on the connection just opened and
            ' is stored on Conns.
            Conns.Cmd = Conns.Conn.CreateCommand
            ' Term and language are passed as named parameters rather than joined into the SQL
            ' text, so quotes in Term do not alter the query.
            Conns.Cmd.CommandText = "SELECT TRANSLATION FROM TRANSLATE WHERE TERM = @TERM AND LANGUE = @LANGUE"
            ' Creating the parameter through the command's CreateParameter gives one of that
            ' command's own provider type, so this code does not depend on which database client
            ' Conns.Conn uses.
            Dim TermParam As IDbDataParameter = Conns.Cmd.CreateParameter()
            TermParam.ParameterName = "@TERM"
            ' A Nothing Term or Language is sent as an empty string, so the query compares
            ' against "" rather than NULL.
            TermParam.Value = If(Term, "")
            Conns.Cmd.Parameters.Add(TermParam)
            Dim LangParam As IDbDataParameter = Conns.Cmd.CreateParameter()
            LangParam.ParameterName = "@LANGUE"
            LangParam.Value = If(Language, "")
            Conns.Cmd.Parameters.Add(LangParam)
            ' Any other failure in ExecuteScalar, such as a missing table, is swallowed the same
            ' way and leaves the result at Term.
            Try
                ' A missing row makes ExecuteScalar return Nothing, and Term is then kept. A NULL
                ' TRANSLATION makes CStr throw; that is caught and Term is kept.
                Dim Result As Object = Conns.Cmd.ExecuteScalar
                ' With several matching rows ExecuteScalar reads only the first, and which row
                ' comes first is not fixed, since the query has no ORDER BY.
                If Result IsNot Nothing Then Translate = CStr(Result)
            Catch ex As Exception

            End Try
            ' Close is reached only when the open succeeded; Dispose below always runs.
            Conns.Conn.Close()
        End If
        ' Dispose is called on both paths, whether or not the connection opened.
        Conns.Dispose()
    End Function

End Class

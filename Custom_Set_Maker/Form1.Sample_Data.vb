' Fills the preview column of a label-layout grid with sample values. Each row names a field in
' its info cell. Set_Sample_Data reads that name and writes a matching value into the sample
' column, taken from the form's current patient (F_Line), the chosen medication line (M_Line1 or
' M_Line2), the pharmacy and facility fields, or a fixed placeholder. Medication rows also get a
' default heading in the title column. After that, per row, the method applies the user's text
' override and the CAPS format, and sets each row's maximum width from the X position of the row
' below it.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports Zentaza.Common
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.CodeDom
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing
Imports System.ComponentModel



Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Rows are changed in place through the grid object. A Pill value of 2 uses M_Line2 for every
    ''' Rx field; any other value, including 0, falls back to M_Line1.
    ''' </summary>
    Public Sub Set_Sample_Data(ByRef dt As DataGridView, Pill As Integer)
        Dim RX_line As Common.Non_SQL.M_Line_Struc = M_Line1
        If Pill = 2 Then RX_line = M_Line2
        ' Rows.Count includes the grid's new-row placeholder when adding rows is allowed. That
        ' row's cells hold Nothing, so the first ToString throws and the row is skipped by the
        ' handler below.
        For T = 0 To dt.Rows.Count - 1
            ' Each row has its own Try with an empty Catch. A failure, such as a Nothing cell, a
            ' blank name passed to Substring, or a non-numeric X value in CInt, stops the
            ' remaining steps for that row only. Values already written stay, and the loop moves
            ' on to the next row.
            Try
                ' The field name is trimmed and upper-cased before matching, so " patientname "
                ' selects the PATIENTNAME case. A Nothing info cell throws here, so that row is
                ' left unchanged.
                Select Case dt.Rows(T).Cells(C_Info).Value.ToString.Trim.ToUpper
                    Case "PATIENTNAME"
                        ' Produces "Last, First"; for example, LastName "Smith" and FirstName
                        ' "John" give "Smith, John".
                        dt.Rows(T).Cells(C_Sample).Value = F_Line.LastName & ", " & F_Line.FirstName
                    Case "PHARMNAME"
                        dt.Rows(T).Cells(C_Sample).Value = pharmName
                    Case "FILEID"
                        dt.Rows(T).Cells(C_Sample).Value = FileID
                    Case "LNI_FN"
                        ' Takes the first letter of the trimmed last name, upper-cased, then ". "
                        ' and the first name: "smith" and "John" give "S. John". An empty last
                        ' name makes Substring throw, and the row keeps its old sample.
                        dt.Rows(T).Cells(C_Sample).Value = F_Line.LastName.Trim.Substring(0, 1).ToUpper & ". " & F_Line.FirstName
                    Case "LN_FNI"
                        ' The last name and the initial are joined with no separator, and the
                        ' result ends with a space: "Smith" and "john" give "SmithJ. ".
                        dt.Rows(T).Cells(C_Sample).Value = F_Line.LastName & F_Line.FirstName.Trim.Substring(0, 1).ToUpper & ". "
                    Case "FN_LNI"
                        dt.Rows(T).Cells(C_Sample).Value = F_Line.FirstName & F_Line.LastName.Trim.Substring(0, 1).ToUpper & ". "
                    Case "FNI_LN"
                        dt.Rows(T).Cells(C_Sample).Value = F_Line.FirstName.Trim.Substring(0, 1).ToUpper & ". " & F_Line.LastName
                    Case "FN_LN"
                        ' The first and last names are joined directly, so "John" and "Smith" give
                        ' "JohnSmith".
                        dt.Rows(T).Cells(C_Sample).Value = F_Line.FirstName & F_Line.LastName
                    Case "SERIAL"
                        dt.Rows(T).Cells(C_Sample).Value = Serial_No
                    Case "FILL_DATE"
                        ' FILL_DATE always uses the fixed MM/dd/yyyy pattern, unlike DATE and DAY,
                        ' which read the pattern from the format column.
                        dt.Rows(T).Cells(C_Sample).Value = Format(Today, "MM/dd/yyyy")
                    Case "TEXT"
                        ' Copies the row's own text column. The override step below also copies
                        ' that same text into the title.
                        dt.Rows(T).Cells(C_Sample).Value = dt.Rows(T).Cells(C_Texte).Value
                    Case "MEDQTY"
                        dt.Rows(T).Cells(C_Sample).Value = "2"
                    Case "TP"
                        dt.Rows(T).Cells(C_Sample).Value = "Morning"
                    Case "TP_TEXT"
                        dt.Rows(T).Cells(C_Sample).Value = "Morning"
                    Case "TP_ICON"
                        dt.Rows(T).Cells(C_Sample).Value = "N/A"
                    Case "EXPIRY"
                        ' The expiry from Return_Expiry is shown in the same fixed MM/dd/yyyy
                        ' pattern as the fill date.
                        dt.Rows(T).Cells(C_Sample).Value = Format(Return_Expiry(CustDate, "STD", "HDR"), "MM/dd/yyyy")
                    Case "DEA#"
                        dt.Rows(T).Cells(C_Sample).Value = Config.Common.Pharm_DEA
                    Case "PHARMADR1"
                        dt.Rows(T).Cells(C_Sample).Value = pharmAdr1
                    Case "PHARMADR2"
                        dt.Rows(T).Cells(C_Sample).Value = pharmAdr2
                    Case "PHARMPHONE"
                        dt.Rows(T).Cells(C_Sample).Value = pharmPhone
                    Case "PHARMFAX"
                        dt.Rows(T).Cells(C_Sample).Value = pharm_Fax
                    Case "PHARMADR12"
                        ' Trim removes padding around each part before joining, so only the ", "
                        ' separator sits between address lines one and two.
                        dt.Rows(T).Cells(C_Sample).Value = Trim(pharmAdr1) & ", " & Trim(pharmAdr2)
                    Case "PHARMADR3"
                        ' Builds "City, ST Zip, Phone"; for example, "Springfield, IL 62701,
                        ' 555-0100".
                        dt.Rows(T).Cells(C_Sample).Value = Trim(pharmCity) & ", " & Trim(pharmState) & " " & Trim(pharmZip) & ", " & Trim(pharmPhone)
                    Case "PHARMCSZ"
                        dt.Rows(T).Cells(C_Sample).Value = Trim(pharmCity) & ", " & Trim(pharmState) & " " & Trim(pharmZip)
                    Case "PHARMACIST"
                        dt.Rows(T).Cells(C_Sample).Value = Trim(Config.Common.Pharmacist(0))
                    Case "OTHER"
                        dt.Rows(T).Cells(C_Sample).Value = Trim(F_Line.Other)
                    Case "ALLERGIES"
                        dt.Rows(T).Cells(C_Sample).Value = Trim(F_Line.Allergies)
                    Case "DIAGNOSIS"
                        dt.Rows(T).Cells(C_Sample).Value = Trim(F_Line.Diagnosis)
                    Case "FACILNAME"
                        dt.Rows(T).Cells(C_Sample).Value = Facility_Info.Facility_name.Trim
                    Case "FACILADR1"
                        dt.Rows(T).Cells(C_Sample).Value = Facility_Info.Facility_Adr1.Trim
                    Case "FACILADR2"
                        dt.Rows(T).Cells(C_Sample).Value = Facility_Info.Facility_Adr2.Trim
                    Case "FACILADR12"
                        dt.Rows(T).Cells(C_Sample).Value = Facility_Info.Facility_Adr1.Trim & ", " & Facility_Info.Facility_Adr2.Trim
                    Case "FACILADR3"
                        dt.Rows(T).Cells(C_Sample).Value = Facility_Info.Facility_City.Trim & ", " & Facility_Info.Facility_State.Trim & " " & Facility_Info.Facility_Zip.Trim & ", " & Facility_Info.Facility_Phone.Trim
                    Case "PATIENTADR1"
                        dt.Rows(T).Cells(C_Sample).Value = F_Line.Adr1
                    Case "PATIENTADR2"
                        dt.Rows(T).Cells(C_Sample).Value = F_Line.Adr2
                    Case "PATIENTADR12"
                        dt.Rows(T).Cells(C_Sample).Value = Trim(F_Line.Adr1) & ", " & Trim(F_Line.Adr2)
                    Case "PATIENTADR3"
                        ' The patient form puts a comma between state and zip, giving
                        ' "Springfield, IL, 62701, 555-0100", while the pharmacy form uses a space
                        ' there.
                        dt.Rows(T).Cells(C_Sample).Value = Trim(F_Line.City) & ", " & Trim(F_Line.State) & ", " & Trim(F_Line.Zip) & ", " & Trim(F_Line.Phone)
                    Case "PATIENTCSZ"
                        dt.Rows(T).Cells(C_Sample).Value = Trim(F_Line.City) & ", " & Trim(F_Line.State) & ", " & Trim(F_Line.Zip)
                    Case "PATIENTBIRTH"
                        ' The date pattern comes from the row's format cell. With Option Strict
                        ' Off, that Object is converted to a String implicitly, so a cell holding
                        ' "MM/dd/yyyy" yields, for example, "04/07/1950".
                        dt.Rows(T).Cells(C_Sample).Value = Format(F_Line.BirthDate, dt.Rows(T).Cells(C_Format).Value)
                    Case "PATIENTPHONE"
                        dt.Rows(T).Cells(C_Sample).Value = Trim(F_Line.Phone)
                    Case "PATIENT_GENDER"
                        dt.Rows(T).Cells(C_Sample).Value = Trim(F_Line.Gender)
                    Case "ROOMBED"
                        dt.Rows(T).Cells(C_Sample).Value = Trim(F_Line.Location)
                    Case "DATEDAY"
                        ' DATEDAY, DAY and DATE all format today's date with the row's own
                        ' pattern. Only the pattern in the format cell makes them differ, for
                        ' example "dddd" versus "MM/dd/yyyy".
                        dt.Rows(T).Cells(C_Sample).Value = Format(Today, dt.Rows(T).Cells(C_Format).Value)
                    Case "DAY"
                        dt.Rows(T).Cells(C_Sample).Value = Format(Today, dt.Rows(T).Cells(C_Format).Value)
                    Case "DATE"
                        dt.Rows(T).Cells(C_Sample).Value = Format(Today, dt.Rows(T).Cells(C_Format).Value)

                    ' From here on, most Rx cases also write a default heading into the title
                    ' column. The override step after the Select replaces that heading whenever
                    ' the row has its own text.
                    Case "RXNO"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.Rx_No
                        dt.Rows(T).Cells(C_Title).Value = "Rx"
                    Case "RXNAME"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.RX_Name
                        dt.Rows(T).Cells(C_Title).Value = "Drug Name"
                    Case "RXDESC"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.RX_Desc
                        dt.Rows(T).Cells(C_Title).Value = "Drug Description"
                    Case "RXMF"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.Drug_Mfg
                        dt.Rows(T).Cells(C_Title).Value = "Mf"
                    Case "RXNDC"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.Rx_NDCNo
                        dt.Rows(T).Cells(C_Title).Value = "NDC Code"
                    ' The NDC custom fields and several later cases show fixed placeholder text
                    ' rather than data from the medication line.
                    Case "NDC_CUSTOM1"
                        dt.Rows(T).Cells(C_Sample).Value = "NDC Custom1"
                        dt.Rows(T).Cells(C_Title).Value = "NDC C1"
                    Case "NDC_CUSTOM2"
                        dt.Rows(T).Cells(C_Sample).Value = "NDC Custom2"
                        dt.Rows(T).Cells(C_Title).Value = "NDC C2"
                    Case "NDC_CUSTOM3"
                        dt.Rows(T).Cells(C_Sample).Value = "NDC Custom3"
                        dt.Rows(T).Cells(C_Title).Value = "NDC C3"
                    Case "RXEXPIRY"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.RX_Expiry
                        dt.Rows(T).Cells(C_Title).Value = "Expiry"
                    Case "RXBATCH"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.RX_Batch
                        dt.Rows(T).Cells(C_Title).Value = "Batch"
                    Case "RXQTY"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.RX_Qty
                        dt.Rows(T).Cells(C_Title).Value = "Qty"
                    Case "REFILLS"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.Refills
                        dt.Rows(T).Cells(C_Title).Value = "Ref"
                    Case "RXINSTR"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.Rx_Instr
                        dt.Rows(T).Cells(C_Title).Value = "Instructions"
                    Case "RXPRESC"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.RX_Prescriber
                        dt.Rows(T).Cells(C_Title).Value = "Prescriber"
                    ' The four administration-time fields show fixed abbreviations, which serve as
                    ' both sample and title.
                    Case "RXAM"
                        dt.Rows(T).Cells(C_Sample).Value = "Mo"
                        dt.Rows(T).Cells(C_Title).Value = "Mo"
                    Case "RXPM"
                        dt.Rows(T).Cells(C_Sample).Value = "Nn"
                        dt.Rows(T).Cells(C_Title).Value = "Nn"
                    Case "RXSP"
                        dt.Rows(T).Cells(C_Sample).Value = "Ev"
                        dt.Rows(T).Cells(C_Title).Value = "Ev"
                    Case "RXHS"
                        dt.Rows(T).Cells(C_Sample).Value = "Bd"
                        dt.Rows(T).Cells(C_Title).Value = "Bd"
                    Case "RXIMPRINT"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.Rx_Imprint
                        dt.Rows(T).Cells(C_Title).Value = "Imprint"
                    Case "RXBRAND"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.Brand_Name
                        dt.Rows(T).Cells(C_Title).Value = "Brand"
                    Case "RX_GENERIC"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.Generic_Name
                        dt.Rows(T).Cells(C_Title).Value = "Generic"
                    Case "RX_MAIN_IND"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.Main_Indication
                        dt.Rows(T).Cells(C_Title).Value = "Main Indication"
                    Case "RX_HOA"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.AM_HOA
                        dt.Rows(T).Cells(C_Title).Value = "AM HOA"
                    Case "RX_PHOTO"
                        dt.Rows(T).Cells(C_Sample).Value = "N/A"
                        dt.Rows(T).Cells(C_Title).Value = "Photo"
                    Case "RXFORM"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.RX_Form
                        dt.Rows(T).Cells(C_Title).Value = "Form"
                    Case "RXTAG"
                        dt.Rows(T).Cells(C_Sample).Value = "A"
                        dt.Rows(T).Cells(C_Title).Value = "Tg"
                    Case "RXSIDE_EFF"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.Side_Effects
                        dt.Rows(T).Cells(C_Title).Value = "Side Effects"
                    Case "RXCAUTION"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.Cautionary_Statement
                        dt.Rows(T).Cells(C_Title).Value = "Caution"
                    Case "ORIG_RX_DATE"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.Orig_Rx_Date
                        dt.Rows(T).Cells(C_Title).Value = "Orig Rx Date"
                    Case "CSA_SCHED"
                        dt.Rows(T).Cells(C_Sample).Value = RX_line.CSA_Schedule
                        dt.Rows(T).Cells(C_Title).Value = "Sched"
                    Case "TOT_RXQTY"
                        dt.Rows(T).Cells(C_Sample).Value = "2"
                        dt.Rows(T).Cells(C_Title).Value = "Tot Qty"

                    ' TEXT1 to TEXT3 and CUSTOM1 to CUSTOM3 echo their own names as the sample and
                    ' share the heading "TEXT".
                    Case "TEXT1"
                        dt.Rows(T).Cells(C_Sample).Value = "TEXT1"
                        dt.Rows(T).Cells(C_Title).Value = "TEXT"
                    Case "TEXT2"
                        dt.Rows(T).Cells(C_Sample).Value = "TEXT2"
                        dt.Rows(T).Cells(C_Title).Value = "TEXT"
                    Case "TEXT3"
                        dt.Rows(T).Cells(C_Sample).Value = "TEXT3"
                        dt.Rows(T).Cells(C_Title).Value = "TEXT"

                    Case "CUSTOM1"
                        dt.Rows(T).Cells(C_Sample).Value = "CUSTOM1"
                        dt.Rows(T).Cells(C_Title).Value = "TEXT"
                    Case "CUSTOM2"
                        dt.Rows(T).Cells(C_Sample).Value = "CUSTOM2"
                        dt.Rows(T).Cells(C_Title).Value = "TEXT"
                    Case "CUSTOM3"
                        dt.Rows(T).Cells(C_Sample).Value = "CUSTOM3"
                        dt.Rows(T).Cells(C_Title).Value = "TEXT"
                    Case "MEDFONT"
                        dt.Rows(T).Cells(C_Sample).Value = "N/A"
                    Case "LOGO"
                        dt.Rows(T).Cells(C_Sample).Value = "N/A"
                    Case "INSTR_INFO"
                        ' INSTR_INFO gets an empty sample. Its title is left as it was, and CAPS
                        ' leaves the empty string unchanged.
                        dt.Rows(T).Cells(C_Sample).Value = ""
                    ' The HD rows show fixed preview values "N" and "No" with their own headings.
                    Case "HD_GROUP"

                        dt.Rows(T).Cells(C_Sample).Value = "N"
                        dt.Rows(T).Cells(C_Title).Value = "HD Gr."
                    Case "HD_YESNO"

                        dt.Rows(T).Cells(C_Sample).Value = "No"
                        dt.Rows(T).Cells(C_Title).Value = "Hazard ?"

                    ' Names that match no case get "N/A". Their title is not touched here.
                    Case Else
                        dt.Rows(T).Cells(C_Sample).Value = "N/A"
                End Select
                ' This step runs after the Select, so any non-blank text in the text column wins
                ' over the default Rx heading. For example, text "Take with food" replaces
                ' "Instructions" as the title.
                If dt.Rows(T).Cells(C_Texte).Value.ToString.Trim.Length > 0 Then
                    dt.Rows(T).Cells(C_Title).Value = dt.Rows(T).Cells(C_Texte).Value
                End If
                ' CAPS must match exactly, with no trim and no case change. It upper-cases
                ' whatever sample the Select produced: "Smith, John" becomes "SMITH, JOHN". A
                ' sample of Nothing throws here, which skips the width step for that row.
                If dt.Rows(T).Cells(C_Format).Value.ToString = "CAPS" Then
                    dt.Rows(T).Cells(C_Sample).Value = dt.Rows(T).Cells(C_Sample).Value.ToString.ToUpper
                End If
                ' The maximum width is the gap to the next row's X position. With X values 120 and
                ' 300, the width is 180; a following row with a smaller X gives a negative width.
                ' The last row and every row in edit mode keep their existing width.
                If T < dt.RowCount - 1 And
                    Not In_edit_Mode Then dt.Rows(T).Cells(C_MaxWidth).Value = CInt(dt.Rows(T + 1).Cells(LocXColumn).Value) - CInt(dt.Rows(T).Cells(LocXColumn).Value)
            Catch ex As Exception

            End Try

        Next
    End Sub

#End Region
End Class

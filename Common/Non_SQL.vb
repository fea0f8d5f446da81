' Helpers that need no database. Cleanup_SIG reduces free-text prescription directions to a short
' uppercase form. The two ResizeImage overloads scale pictures. Other methods read file-system
' markers or facility flags to decide whether eMAR features apply. eMAR_Med_Qty_Dans_Plage_SIG
' totals the quantity due for one SIG on one day inside a time window, from an encoded intake
' string. The methods share no state and need no call order; Type_PRN is the only member one of
' them reads from another.
Imports Common.LVL2
Imports Common.CareGivers
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Image
Imports Common.LabelPrinter
Imports Common.eMAR
Imports Common.Inventory
Imports Microsoft.VisualBasic

Partial Public Class Non_SQL
    Implements IDisposable
    ''' <summary>
    ''' Slot text that begins with this marker counts as as-needed, and eMAR_Med_Qty_Dans_Plage_SIG
    ''' adds nothing for it.
    ''' </summary>
    Public Const Type_PRN As String = "PRN"
    ''' <summary>
    ''' Runs fixed passes in order: strip parenthesised text, turn clock times into day-part
    ''' phrases, delete the filler phrases, apply the find|replace pairs, drop a trailing "FOR …
    ''' DAYS" in some cases, strip one more parenthesised span, then trim punctuation and quotes.
    ''' Matching is case-insensitive, and every replacement uppercases the whole string. For
    ''' example, "Take two tablets by mouth 2 times a day" comes back as "TWO 2 TIMES A DAY".
    ''' </summary>
    Public Shared Function Cleanup_SIG(ByVal SIG As String) As String

        Dim arrstr() As String
        Dim i, j, K As Integer

        ' The phrases are deleted in list order, as plain substrings rather than whole words.
        ' Longer forms must stay ahead of their shorter stems ("capsules" before "capsule" before
        ' "caps"), or a stray letter is left behind. Entries padded with spaces, such as " cap ",
        ' only match whole words.
        Dim find_replace As New List(Of String)
        ' Each entry is "find|replace", split on "|" when applied; the replacement gets a trailing
        ' space. These run only after all the deletions are done.
        Dim find_replace_digits As New List(Of String)
        '------------------------------------------------------------------
        find_replace.Add(";")
        find_replace.Add("by oral route")
        find_replace.Add("by inhalation route")
        find_replace.Add("capsules")
        find_replace.Add("capsule")
        find_replace.Add("capLETs")
        find_replace.Add("caplet")
        find_replace.Add("caps")
        find_replace.Add(" cap ")
        find_replace.Add("tablets")
        find_replace.Add("tablet")
        find_replace.Add("tabs")
        find_replace.Add(" tab ")
        find_replace.Add("take")
        find_replace.Add("by mouth")
        find_replace.Add("orally")
        find_replace.Add("imprinted with")
        find_replace.Add("capsule-shaped")
        find_replace.Add("On an empty stomach")
        find_replace.Add("On empty stomach")
        find_replace.Add("with breakfast")
        find_replace.Add("with a meal")
        find_replace.Add("with meal")
        find_replace.Add("with meals")
        find_replace.Add("for pain")
        find_replace.Add("for anxiety")
        find_replace.Add("for headache")
        find_replace.Add("for nausea")
        find_replace.Add("for insomnia")
        find_replace.Add("for smoking cessation")
        find_replace.Add("for blood thinning")
        find_replace.Add("with food")
        find_replace.Add("glass of")
        find_replace.Add("water")
        find_replace.Add("milk")
        find_replace.Add("juice")
        find_replace.Add("as directed by doctor")
        find_replace.Add("as directed")
        find_replace.Add("inhale")
        find_replace.Add("injection")
        find_replace.Add("inject")
        find_replace.Add("instill")
        find_replace.Add("place")
        find_replace.Add(" EYEs ")
        find_replace.Add(" EYE ")
        find_replace.Add(" LEFT")
        find_replace.Add(" right ")
        find_replace.Add(" both ")
        find_replace.Add("into ")
        find_replace.Add(" drops ")
        find_replace.Add(" drop ")
        find_replace.Add(" ear ")
        find_replace.Add(" ears ")
        find_replace.Add("SUBCUTANEOUSLY")
        find_replace.Add("puffs")
        find_replace.Add("puff")
        find_replace.Add("units")
        find_replace.Add("affected")
        find_replace.Add(" the ")
        find_replace.Add(" each ")
        find_replace.Add(" in ")
        find_replace.Add("vaginally")
        find_replace.Add("until")
        find_replace.Add("gone")
        find_replace.Add("finished ")
        find_replace.Add("finish")
        find_replace.Add("MG")
        find_replace.Add("ml")
        find_replace.Add("mls")
        find_replace.Add("Gm")
        find_replace.Add("gms")
        find_replace.Add("grams")
        find_replace.Add("via g-tube ")
        find_replace.Add("via nebulizer ")
        find_replace.Add("via g tube ")
        find_replace.Add("via handihaler ")
        find_replace.Add("via gtube ")
        find_replace.Add("TEASPOONful")
        find_replace.Add("TEASPOON")
        find_replace.Add("SURGICAL")
        find_replace.Add("INSERT")
        find_replace.Add("RECTALLY")
        find_replace.Add("TEST ")
        find_replace.Add("BLOOD ")
        find_replace.Add("SUGAR")
        find_replace.Add("use")
        find_replace.Add("vials")
        find_replace.Add("vial")
        find_replace.Add("chew")
        find_replace.Add("And swallow")
        find_replace.Add("swallow")
        find_replace.Add("to lower")
        find_replace.Add("to prevent")
        find_replace.Add("cholesterol")
        find_replace.Add("to reduce")

        '--------------------------------------------------------------------------------
        find_replace_digits.Add("ONE |1")
        find_replace_digits.Add("TWO |2")
        find_replace_digits.Add("THREE |3")
        find_replace_digits.Add("FOUR |4")
        find_replace_digits.Add("FIVE |5")
        find_replace_digits.Add("SIX |6")
        find_replace_digits.Add("SEVEN |7")
        find_replace_digits.Add("EIGHT |8")
        find_replace_digits.Add("NINE |9")
        find_replace_digits.Add("TEN |10")
        ' These run after the spelled-number entries above, so "ONE AND ONE-HALF" first becomes "1
        ' AND ONE-HALF" ("ONE-HALF" has no space after ONE and is left alone) and then "1.5".
        find_replace_digits.Add("1 And 1 HALF|1.5")
        find_replace_digits.Add("1 And ONE-HALF|1.5")
        find_replace_digits.Add("1 And HALF|1.5")
        find_replace_digits.Add("2 And 1 HALF|2.5")
        find_replace_digits.Add("3 And 1 HALF|3.5")
        find_replace_digits.Add("1 & 1 HALF|1.5")
        find_replace_digits.Add("2 & 1 HALF|2.5")
        find_replace_digits.Add("3 & 1 HALF|3.5")
        find_replace_digits.Add("1 & 1/2|1.5")
        find_replace_digits.Add("1 & 1/4|1.25")
        find_replace_digits.Add("2 & 1/4|2.25")
        find_replace_digits.Add("2 & 1/2|2.5")
        find_replace_digits.Add("1 1/2|1.5")
        find_replace_digits.Add("1 1/4|1.25")
        find_replace_digits.Add("2 1/4|2.25")
        find_replace_digits.Add("2 1/2|2.5")
        find_replace_digits.Add("WITH BREAKFAST|IN THE MORNING")
        find_replace_digits.Add("WITH DINNER|IN THE EVENING")
        find_replace_digits.Add("ONCE A DAY|DAILY")
        find_replace_digits.Add("1 ONCE |1 ")
        ' A digit followed by 1–4 gets its first digit spelled out again. These entries come after
        ' "ONE |1" and the rest, so they are not undone: "2 2 TIMES" becomes "TWO 2 TIMES".
        find_replace_digits.Add("1 1 |ONE 1")
        find_replace_digits.Add("1 2 |ONE 2")
        find_replace_digits.Add("1 3 |ONE 3")
        find_replace_digits.Add("1 4 |ONE 4")
        find_replace_digits.Add("2 1 |TWO 1")
        find_replace_digits.Add("2 2 |TWO 2")
        find_replace_digits.Add("2 3 |TWO 3")
        find_replace_digits.Add("2 4 |TWO 4")
        find_replace_digits.Add("3 1 |THREE 1")
        find_replace_digits.Add("3 2 |THREE 2")
        find_replace_digits.Add("3 3 |THREE 3")
        find_replace_digits.Add("3 4 |THREE 4")
        find_replace_digits.Add("4 1 |FOUR 1")
        find_replace_digits.Add("4 2 |FOUR 2")
        find_replace_digits.Add("4 3 |FOUR 3")
        find_replace_digits.Add("4 4 |FOUR 4")
        find_replace_digits.Add("5 1 |FIVE 1")
        find_replace_digits.Add("5 2 |FIVE 2")
        find_replace_digits.Add("5 3 |FIVE 3")
        find_replace_digits.Add("5 4 |FIVE 4")

        ' Each pass cuts from the first "(" through the first ")". The text before is trimmed and
        ' the text after is kept as is, so "TAKE 1 (ONE) TABLET" gives "TAKE 1 TABLET". The loop
        ' stops once the first ")" comes before the first "(".
        While SIG.ToUpper.Trim.Contains("(") And SIG.ToUpper.Contains(")")
            Dim indexStart As Integer
            Dim indexEnd As Integer

            indexStart = SIG.IndexOf("(")
            indexEnd = SIG.IndexOf(")")
            If indexEnd <= indexStart Then
                Exit While
            End If
            If indexEnd = SIG.Length - 1 Then
                SIG = SIG.Substring(0, indexStart).Trim
            Else
                SIG = SIG.Substring(0, indexStart).Trim & SIG.Substring(indexEnd + 1, SIG.Length - indexEnd - 1)
            End If
        End While

        Dim Dosage_Time As String = ""
        Dim AM_PM As String = ""
        ' Hours 1–12 are tried with an A suffix and then a P suffix, mapping each clock time to a
        ' day-part phrase. For example, "AT 8 AM" becomes "IN THE MORNING", "AT 9 PM" becomes "IN
        ' THE EVENING", 12 AM becomes "AT BEDTIME" and 12 PM becomes "AT NOON".
        For i = 1 To 12
            For j = 1 To 2
                Select Case j
                    Case 1  ' gérer les A.M
                        Dosage_Time = "A"
                        Select Case i
                            Case 1
                                AM_PM = "AT BEDTIME"
                            Case 2
                                AM_PM = "AT NIGHT"
                            Case 3
                                AM_PM = "AT NIGHT"
                            Case 4
                                AM_PM = "AT NIGHT"
                            Case 5
                                AM_PM = "AT NIGHT"
                            Case 6
                                AM_PM = "IN THE MORNING"
                            Case 7
                                AM_PM = "IN THE MORNING"
                            Case 8
                                AM_PM = "IN THE MORNING"
                            Case 9
                                AM_PM = "IN THE MORNING"
                            Case 10
                                AM_PM = "IN THE MORNING"
                            Case 11
                                AM_PM = "AT NOON"
                            Case 12
                                AM_PM = "AT BEDTIME"
                        End Select
                    Case 2  '  gérer les  P.M
                        Dosage_Time = "P"
                        Select Case i
                            Case 1
                                AM_PM = "AT NOON"
                            Case 2
                                AM_PM = "IN THE AFTERNOON"
                            Case 3
                                AM_PM = "IN THE AFTERNOON"
                            Case 4
                                AM_PM = "IN THE AFTERNOON"
                            Case 5
                                AM_PM = "IN THE EVENING"
                            Case 6
                                AM_PM = "IN THE EVENING"
                            Case 7
                                AM_PM = "IN THE EVENING"
                            Case 8
                                AM_PM = "IN THE EVENING"
                            Case 9
                                AM_PM = "IN THE EVENING"
                            Case 10
                                AM_PM = "AT BEDTIME"
                            Case 11
                                AM_PM = "AT BEDTIME"
                            Case 12
                                AM_PM = "AT NOON"
                        End Select
                End Select

                ' The six spellings are tried in this order, and for each hour and suffix only the
                ' first one found is replaced (all of its occurrences). Because the searched text
                ' includes the space or letter after the digit, "AT 1 PM" is never found inside
                ' "AT 10 PM".
                If SIG.ToUpper.Contains("AT " & i.ToString & " " & Dosage_Time & "M") Then
                    SIG = SIG.ToUpper.Replace("AT " & i.ToString & " " & Dosage_Time & "M", AM_PM)
                ElseIf SIG.ToUpper.Contains("AT " & i.ToString & Dosage_Time & "M") Then
                    SIG = SIG.ToUpper.Replace("AT " & i.ToString & Dosage_Time & "M", AM_PM)
                ElseIf SIG.ToUpper.Contains("AT " & i.ToString & " " & Dosage_Time & ".M") Then
                    SIG = SIG.ToUpper.Replace("AT " & i.ToString & " " & Dosage_Time & ".M", AM_PM)
                ElseIf SIG.ToUpper.Contains("AT " & i.ToString & Dosage_Time & ".M") Then
                    SIG = SIG.ToUpper.Replace("AT " & i.ToString & Dosage_Time & ".M", AM_PM)
                ElseIf SIG.ToUpper.Contains("AT " & i.ToString & " " & Dosage_Time & ".M.") Then
                    SIG = SIG.ToUpper.Replace("AT " & i.ToString & " " & Dosage_Time & ".M.", AM_PM)
                ElseIf SIG.ToUpper.Contains("AT " & i.ToString & Dosage_Time & ".M.") Then
                    SIG = SIG.ToUpper.Replace("AT " & i.ToString & Dosage_Time & ".M.", AM_PM)
                End If
            Next
        Next

        For i = 0 To find_replace.Count - 1
            ' Padding before each phrase lets space-padded entries match at the very start or end.
            ' The collapse below keeps exactly one leading and one trailing space, and that
            ' trailing space is still there when the "DAYS" check runs.
            SIG = " " & SIG & " "
            ' The removal is repeated until the phrase no longer appears, because deleting one
            ' copy can join neighbouring text into a new copy. The replacement is empty, so the
            ' loop always ends.
            While SIG.ToUpper.Contains(find_replace.Item(i).ToUpper)
                SIG = SIG.ToUpper.Replace(find_replace.Item(i).ToUpper, "")
            End While
            ' The gap a deletion leaves is collapsed here, so space-padded entries later in the
            ' list can still match their neighbours.
            While SIG.ToUpper.Contains("  ")
                SIG = SIG.ToUpper.Replace("  ", " ")
            End While
        Next

        For i = 0 To find_replace_digits.Count - 1
            arrstr = Split(find_replace_digits.Item(i), "|")
            ' Same repeat-until-absent pattern as the deletions. None of the replacement texts
            ' contains its own search text, so each loop ends.
            While SIG.ToUpper.Contains(arrstr(0).ToUpper)
                SIG = SIG.ToUpper.Replace(arrstr(0).ToUpper, arrstr(1).ToUpper & " ")
                If arrstr(0) = "1 1 " Then
                    K += 1
                End If
            End While
            While SIG.ToUpper.Contains("  ")
                SIG = SIG.ToUpper.Replace("  ", " ")
            End While
        Next

        ' Runs only when the text ends in "DAYS" and contains " FOR ".
        If SIG.ToUpper.Trim.EndsWith("DAYS") And SIG.ToUpper.Contains(" FOR ") Then
            ' The length comes from the untrimmed SIG, which ends in one space, so the four
            ' characters cut are "AYS ". For " 1 DAILY FOR 10 DAYS " this leaves "1 DAILY FOR 10
            ' D".
            Dim Temp_String As String = SIG.ToUpper.Substring(0, SIG.Length - 4).Trim
            Dim Pos As Integer = Temp_String.IndexOf(" FOR ")

            ' " FOR " and everything after it is dropped only when it starts within the last seven
            ' characters. In "1 DAILY FOR 10 D", " FOR " starts at 7 of 16 characters and 7 < 9,
            ' so the text is kept.
            If Pos >= Temp_String.Length - 7 Then
                SIG = Temp_String.Substring(0, Pos).Trim
            End If

        End If
        ' Enlever texte dans parenthèse
        If SIG.ToUpper.Trim.Contains("(") And SIG.ToUpper.Contains(")") Then
            Dim indexStart As Integer
            Dim indexEnd As Integer
            ' A single pass with the same cut rule as the loop at the top. It only handles a span
            ' that the earlier passes left behind.
            indexStart = SIG.IndexOf("(")
            indexEnd = SIG.IndexOf(")")
            If indexEnd > indexStart Then
                If indexEnd = SIG.Length - 1 Then
                    SIG = SIG.Substring(0, indexStart).Trim
                Else
                    SIG = SIG.Substring(0, indexStart).Trim & SIG.Substring(indexEnd + 1, SIG.Length - indexEnd - 1)
                End If
            End If
        End If

        ' Trailing commas and periods are trimmed twice so mixed endings go too. "X.,." becomes
        ' "X.," after the first line and "X" after the second.
        SIG = SIG.Trim.TrimEnd(",").TrimEnd(".")
        SIG = SIG.Trim.TrimEnd(",").TrimEnd(".")

        ' Straight double quotes are removed from both ends; a period before a closing quote is
        ' removed as well.
        SIG = SIG.Trim.TrimEnd("""").TrimEnd(".")
        SIG = SIG.Trim.TrimStart("""").Trim
        find_replace.Clear()
        ' The result is always uppercase, even if no replacement fired.
        Return SIG.ToUpper
    End Function
    ''' <summary>
    ''' Resize the image to maximum the size passed
    ''' </summary>
    ''' <param name="image"> image to be resized</param>
    ''' <param name="size">maximum Size</param>
    Public Function ResizeImage(ByVal image As Image, ByVal size As Size) As Image
        Dim newWidth As Integer
        Dim newHeight As Integer
        Dim iOrgWidth = image.Width
        Dim orgHeight = image.Height

        ' The box-to-image ratios are taken on each axis, and the smaller one is used so both
        ' sides fit while the aspect ratio is kept. For an 800x600 image and a 400x400 box, the
        ' ratios are 0.5 and 0.667, so the result is 400x300.
        Dim nPercentW = size.Width / CType(iOrgWidth, Single)
        Dim nPercentH = size.Height / CType(orgHeight, Single)

        Dim nPercent = If(nPercentH < nPercentW, nPercentH, nPercentW)

        ' CType rounds to the nearest integer. A tiny box can round a side to 0, and the Bitmap
        ' constructor throws on a zero size.
        newWidth = CType(iOrgWidth * nPercent, Integer)
        newHeight = CType(orgHeight * nPercent, Integer)

        Dim bmResized As New Bitmap(newWidth, newHeight)
        Using gr = Graphics.FromImage(bmResized)
            gr.InterpolationMode = InterpolationMode.HighQualityBicubic
            gr.DrawImage(image, 0, 0, newWidth, newHeight)
        End Using

        ' If the scaled width is not smaller, the caller gets back the very instance passed in,
        ' not a copy. So whether the returned image may be disposed separately depends on which
        ' branch ran.
        If bmResized.Size.Width < image.Size.Width Then
            ResizeImage = bmResized
        Else
            ResizeImage = image
        End If
    End Function
    ''' <summary>
    ''' Resize the image based on ratio
    ''' </summary>
    ''' <param name="image">Image to be resized</param>
    ''' <param name="Ratio">Ration to Resize/Shrink image</param>
    Public Function ResizeImage(ByVal image As Image, ByVal Ratio As Single) As Image


        Dim iOrgWidth = image.Width
        Dim orgHeight = image.Height

        ' Scales both sides by the same factor with no upper bound: 0.25 on 1000x800 gives
        ' 250x200, and a ratio above 1 enlarges. A new Bitmap is always returned, even for a ratio
        ' of 1.
        Dim newWidth As Integer = CType(iOrgWidth * Ratio, Integer)
        Dim newHeight As Integer = CType(orgHeight * Ratio, Integer)

        Dim bmResized As New Bitmap(newWidth, newHeight)
        Using gr = Graphics.FromImage(bmResized)
            gr.InterpolationMode = InterpolationMode.HighQualityBicubic
            gr.DrawImage(image, 0, 0, newWidth, newHeight)
        End Using

        Return bmResized

    End Function
    ''' <summary>
    ''' The setting must hold exactly three "|"-separated fields, such as "FILE|&lt;path&gt;|x". The
    ''' first field is matched without regard to case, the second is a path that must exist, and the
    ''' third is not read. Any other shape, an empty setting or a missing path gives False.
    ''' </summary>
    Public Function Check_Multi_User_Allowed(ByVal Multi_User As String) As Boolean

        If Multi_User.Trim.Length > 0 Then

            Dim [ParamArray] As String() = Split(Multi_User, "|")

            If [ParamArray].Length = 3 Then
                Select Case [ParamArray](0).ToString.ToUpper
                    Case "FILE"
                        If My.Computer.FileSystem.FileExists([ParamArray](1)) Then
                            Return True
                        End If
                    Case "DIRECTORY"
                        If My.Computer.FileSystem.DirectoryExists([ParamArray](1)) Then
                            Return True
                        End If
                End Select
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Detect if the logged on User is Zentaza-employee
    ''' </summary>
    Public Function Zentaza_Employee() As Boolean
        ' The answer depends only on whether a fixed shared folder exists under C:\Users\<current
        ' Windows user name>. No other check is made.
        If My.Computer.FileSystem.DirectoryExists("C:\Users\" & System.Environment.UserName.ToString & "\Zentaza-usa DropBox\Zentaza Shared") Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Detect if Zentaza eMAR is configured as Facility eMAR or using SmardCard
    ''' </summary>
    ''' <param name="Facilities">List of Facilities</param>
    ''' <returns>True if at least one facility is using Zentaza eMAR Or using SmartCard </returns>
    Public Function Exist_Zentaza_eMAR(ByVal Facilities As List(Of Facility_Struc)) As Boolean
        ' Stops at the first facility that qualifies, and an empty list gives False.
        For ii = 0 To Facilities.Count - 1
            ' VB And binds tighter than Or, so a facility qualifies with eMAR company code "D"
            ' plus the 2D flag, or with the smart-card flag alone. Smart card counts here
            ' unconditionally, unlike Is_eMAR_Patient.
            If Facilities.Item(ii).Facility_eMAR_Cie = "D" And Facilities.Item(ii).Facility_eMAR_2D = True Or Facilities.Item(ii).Facility_Smart_Card = True Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Detect if patient is configured to use eMAR 
    ''' </summary>
    ''' <param name="Patient_Facility"> a facility name to check if it is configured for eMAR </param>
    ''' <param name="Facilities">List of Facilities</param>
    ''' <param name="Run_In_LTC_Mode"> Means Zentaza-eMAR is installed </param>
    ''' <param name="Include_SmartCard"> Means consider  SmartCard as valid Option</param>
    Public Function Is_eMAR_Patient(ByVal Patient_Facility As String, ByVal Facilities As List(Of Facility_Struc), ByVal Run_In_LTC_Mode As Boolean, ByVal Include_SmartCard As Boolean) As Boolean
        Dim READy As Boolean = False
        ' In LTC mode every patient is treated as an eMAR patient, and the facility list is never
        ' looked at.
        If Run_In_LTC_Mode Then
            Return True
        Else
            If Patient_Facility.Trim.Length >= 0 Then
                ' The loop does not stop at a match. If several facilities share the ID after
                ' trimming and case folding, the last one decides; with no match the result is
                ' False.
                For ii = 0 To Facilities.Count - 1
                    If Patient_Facility.Trim.ToUpper = Facilities.Item(ii).Facility_ID.Trim.ToUpper Then
                        ' The rule is the same as in the facility scan above, but the smart card
                        ' counts only when Include_SmartCard is set.
                        READy = Facilities.Item(ii).Facility_eMAR_Cie = "D" And Facilities.Item(ii).Facility_eMAR_2D
                        If READy = False Then
                            If Facilities.Item(ii).Facility_Smart_Card And Include_SmartCard Then
                                READy = True
                            End If
                        End If

                    End If
                Next
            End If
            Return READy
        End If
    End Function
    ''' <summary>
    ''' Return the sum of Administered Medication for specified SI
    ''' </summary>
    ''' <param name="Intake_Code"> Intake Code in format (M|N|N|S|N##S|N##N|N##S:N##N;...;N##S|N##N|N##S:N##N;D##M|D##N|D##S:D##N##D##M|D##N|D##S:D##N##D##M|D##N|D##S:D##N##D##M|D##N|D##S:D##N##)</param>
    ''' <param name="Journee"> specific day of Administration Medication</param>
    ''' <param name="Plage_Debut_C">Start Time of Specific Intake (HHmm - Military Time)</param>
    ''' <param name="Plage_Fin_C">End Time of Specific Intake (HHmm - Military Time)</param>
    ''' <param name="Rx_StartDate"> Start Date of Medication's PTs (Format Date/Time)</param>
    ''' <param name="Rx_End_Date"> End Date of Medication Administration (Format Date/Time)</param>
    ''' <param name="RX_HoldUntilDate">Hold Until Date of Medication Administration (Format Date/Time) to be used as Suspend Date</param>
    ''' <param name="AM_HOAC">string that Represent AM Times Of Administration Change (DTC)</param>
    ''' <param name="PM_HOAC">string that Represent PM Times Of Administration Change (DTC)</param>
    ''' <param name="SP_HOAC">string that Represent SP Times Of Administration Change (DTC)</param>
    ''' <param name="HS_HOAC">string that Represent HS Times Of Administration Change (DTC)</param>
    ''' <param name="SIG_No"> Number that represent Sig's Index for specified Medication/Patient/Facility</param>
    Public Function eMAR_Med_Qty_Dans_Plage_SIG(ByVal Intake_Code As String, ByVal Journee As Date, ByVal Plage_Debut_C As String, ByVal Plage_Fin_C As String, _
                                                      ByVal Rx_StartDate As Date, ByVal Rx_End_Date As Date, ByVal RX_HoldUntilDate As Date, _
                                                      ByVal AM_HOAC As String, ByVal PM_HOAC As String, ByVal SP_HOAC As String, ByVal HS_HOAC As String, ByVal SIG_No As Integer) As Single

        Dim dat = Now

        Dim Sum_Qty As Single = 0 ' return 
        Dim jour As Integer
        Dim tempString As String
        Dim SmedStatus As String
        Dim SC_RX_Start_Date As String

        ' A blank start time means midnight. A blank end time is not defaulted and fails the parse
        ' below.
        If Plage_Debut_C.Trim.Length = 0 Then
            Plage_Debut_C = "0000"
        End If

        Dim TempString2, s2() As String
        Dim SDate As Date
        Dim jo As Integer
        Dim Tempstring3 As String
        Dim nbjorus As Integer

        Dim si_one, si_two As Integer
        Dim mois As Integer
        Dim jour_semaine As Integer
        Dim Temps_Debut As DateTime
        Dim Temps_Fin As DateTime

        Dim Deb_aa As DateTime
        Dim Deb_mm As DateTime
        Dim Deb_ss As DateTime
        Dim Deb_hs As DateTime

        Dim S3() As String
        Dim s1() As String

        Try
            ' Times must be four digits in 24-hour form. If either bound fails to parse, -1 is
            ' returned, which callers can tell apart from a real total of 0.
            Temps_Debut = DateTime.ParseExact(Plage_Debut_C, "HHmm", Nothing)
            Temps_Fin = DateTime.ParseExact(Plage_Fin_C, "HHmm", Nothing)
        Catch ex As Exception
            Return -1
        End Try

        ' ------------------------------------------------------------------
        ' Transforming times in DateTime
        ' ------------------------------------------------------------------
        Try
            ' Each "|" list gives one administration time per SIG, picked by SIG_No. A bad value
            ' or a missing entry falls back to 08:30, 12:00, 16:00 or 20:00. Only the time of day
            ' is compared later, so the date part of these defaults plays no role.
            Deb_aa = DateTime.ParseExact(Split(AM_HOAC, "|")(SIG_No), "HHmm", Nothing)
        Catch ex As Exception
            Deb_aa = #9/27/2017 8:30:00 AM#
        End Try

        Try
            Deb_mm = DateTime.ParseExact(Split(PM_HOAC, "|")(SIG_No), "HHmm", Nothing)
        Catch ex As Exception
            Deb_mm = #9/27/2017 12:00:00 PM#
        End Try
        Try
            Deb_ss = DateTime.ParseExact(Split(SP_HOAC, "|")(SIG_No), "HHmm", Nothing)
        Catch ex As Exception
            Deb_ss = #9/27/2017 4:00:00 PM#
        End Try
        Try
            Deb_hs = DateTime.ParseExact(Split(HS_HOAC, "|")(SIG_No), "HHmm", Nothing)
        Catch ex As Exception
            Deb_hs = #9/27/2017 8:00:00 PM#
        End Try
        ' No ";" means the SIG has no scheduled intake, and 0 is returned. A string that begins
        ' with ";" passes neither test and also returns 0.
        mois = Intake_Code.IndexOf(";")
        If mois = -1 Then ' en fait pas de prise pour le SIG
            Sum_Qty += 0
            Return Sum_Qty
        ElseIf mois > 0 Then
            ' There must be exactly four non-empty ";" parts, one per day part (AM, noon,
            ' afternoon, bedtime), or the total stays 0.
            s2 = Split(Intake_Code, ";")
            If s2.Length <> 4 Then
                Sum_Qty += 0
            ElseIf s2(0) = "" Or s2(1) = "" Or s2(2) = "" Or s2(3) = "" Then
                Sum_Qty += 0
            Else
                '---- 4 durées possibles dans le Intake_Code ----
                For jj = 0 To 3
                    ' Slot jj is checked against Deb_aa, Deb_mm, Deb_ss or Deb_hs in that order.
                    ' The window is inclusive: with 0800–1200, the 08:30 and 12:00 defaults count
                    ' but 16:00 does not.
                    s1 = Split(s2(jj), "##")
                    ' The slot is overwritten with the "##" entry for this SIG. SIG_No must be a
                    ' valid index in every slot, or the array access throws out of the method.
                    s2(jj) = s1(SIG_No)
                    ' Case 1 : Hors plages, ou début dosage (DTC)
                    If jj = 0 And (Deb_aa.TimeOfDay < Temps_Debut.TimeOfDay Or Deb_aa.TimeOfDay > Temps_Fin.TimeOfDay) Then
                        Sum_Qty += 0
                    ElseIf jj = 1 And (Deb_mm.TimeOfDay < Temps_Debut.TimeOfDay Or Deb_mm.TimeOfDay > Temps_Fin.TimeOfDay) Then

                        Sum_Qty += 0
                    ElseIf jj = 2 And (Deb_ss.TimeOfDay < Temps_Debut.TimeOfDay Or Deb_ss.TimeOfDay > Temps_Fin.TimeOfDay) Then
                        Sum_Qty += 0
                    ElseIf jj = 3 And (Deb_hs.TimeOfDay < Temps_Debut.TimeOfDay Or Deb_hs.TimeOfDay > Temps_Fin.TimeOfDay) Then
                        Sum_Qty += 0
                    ElseIf DateTime.Compare(Journee.Date, Rx_End_Date) > 0 Or DateTime.Compare(Journee, Rx_StartDate.Date) < 0 _
                        Or DateTime.Compare(Journee.Date, RX_HoldUntilDate.Date) < 0 Then
                        ' A day contributes nothing if it is after the end date, before the start
                        ' date, or before the hold-until date; the hold-until day itself can
                        ' count.
                        Sum_Qty += 0
                    ElseIf s2(jj).StartsWith(Type_PRN) Then
                        ' After the window and date checks, the branches are tried in order and
                        ' the first match wins. The keyword tests use IndexOf > 0, so the keyword
                        ' must follow at least one quantity character. A slot that starts with a
                        ' keyword falls through to later branches.
                        Sum_Qty += 0
                    ElseIf s2(jj) = "XXXX" Then
                        Sum_Qty += 0
                    ElseIf s2(jj).IndexOf("SPC") > 0 Then
                        ' ajouter la prise complexe (SPC)
                        ' ex : quantity for every XX days
                        mois = s2(jj).IndexOf("SPC")
                        ' The quantity is the text before "SPC". The next two characters are the
                        ' interval in days, and the six after that are a start date decoded by
                        ' REturn_Date.
                        Tempstring3 = s2(jj).Substring(0, mois)
                        Try
                            tempString = s2(jj).Substring(mois + 3, 2)
                        Catch ex As Exception
                            ' Exit For leaves the slot loop, not just this slot. The later slots
                            ' are skipped and the total so far is returned.
                            Exit For
                        End Try
                        Try
                            SDate = REturn_Date(s2(jj).Substring(mois + 5, 6), #12/31/2099#)
                            ' This is the start date minus Journee, so it is negative or zero once
                            ' the start has passed.
                            nbjorus = CInt((SDate - Journee.Date).TotalDays)
                        Catch ex As Exception
                            Exit For
                        End Try
                        ' The quantity is added on the start day and on every interval-th day
                        ' after it. For an interval of 03 with Journee three days after the start,
                        ' nbjorus is -3 and -3 Mod 3 is 0, so the quantity is added.
                        If DateTime.Compare(Journee.Date, SDate.Date) >= 0 AndAlso nbjorus Mod CInt(tempString) = 0 Then
                            Sum_Qty += CSng(Tempstring3)
                        End If
                    ElseIf s2(jj).IndexOf("ODDS") > 0 Then
                        jo = s2(jj).IndexOf("ODDS")
                        ' The quantity before "ODDS" is added on odd days of the month, so 1ODDS
                        ' adds 1 on the 3rd and nothing on the 4th.
                        If Journee.Day Mod 2 = 1 Then
                            Tempstring3 = s2(jj).Substring(0, jo)
                            Sum_Qty += CSng(Tempstring3)
                        End If
                    ElseIf s2(jj).IndexOf("EVEN") > 0 Then
                        jo = s2(jj).IndexOf("EVEN")
                        ' The mirror of ODDS: the quantity is added on days 2, 4, 6 and so on.
                        If Journee.Day Mod 2 = 0 Then
                            Tempstring3 = s2(jj).Substring(0, jo)
                            Sum_Qty += CSng(Tempstring3)
                        End If
                    ElseIf s2(jj).IndexOf("MTH") > 0 Then
                        ' special complex for jour du mois ex : SPC300MTH01DY15(MTH12DY31)
                        ' means special for 1st and 15th day of December and prior to 31 December
                        Dim indexStart As Integer
                        Dim indexEnd As Integer

                        'if multiple months (MTH12)
                        If s2(jj).IndexOf("DY") > 0 Then ' for specific day of month
                            mois = s2(jj).IndexOf("MTH")
                            jo = s2(jj).IndexOf("DY")
                            ' 202 mg on 1st and 15th day of January
                            ', prior to 31 December (remaining days)"
                            ' si parenthèse ajouté donc le point de  départ n'est pas la fin du mois
                            indexStart = s2(jj).IndexOf("(")
                            indexEnd = s2(jj).IndexOf(")")
                            ' The "(" must open after "MTH" and before the first "DY", and the ")"
                            ' must close after it. Any other layout stops the whole slot loop.
                            If indexStart = -1 Or indexEnd = -1 Or indexStart > jo Or indexEnd < jo Or indexStart < mois Or indexEnd < mois Then
                                Exit For
                            Else
                                ' Only the day of the month is compared. It is read from four
                                ' characters past the start of "MTH" up to "DY". The quantity is
                                ' the text before "MTH".
                                If Journee.Day = CInt(s2(jj).Substring(mois + 4, jo - mois - 4)) Then       '1##1MTH09DY13(MTH02DY01)##1^13:14##
                                    mois = s2(jj).IndexOf("MTH")
                                    Tempstring3 = s2(jj).Substring(0, mois)
                                    Sum_Qty += CSng(Tempstring3)
                                End If
                            End If
                        Else
                            mois = s2(jj).IndexOf("MTH")
                            indexStart = s2(jj).IndexOf("(")
                            indexEnd = s2(jj).IndexOf(")")
                            ' Both parentheses must come after "MTH", or the slot loop stops.
                            If indexStart = -1 Or indexEnd = -1 Or indexStart < mois Or indexEnd < mois Then
                                Exit For
                            Else


                                ' The weekday code is the two characters just before the last one.
                                ' They map to 0–6 in DayOfWeek order, Sunday = 0, so it can be
                                ' compared with Journee.DayOfWeek.
                                SC_RX_Start_Date = s2(jj).Substring(s2(jj).Length - 3, 2)
                                SmedStatus = s2(jj).Substring(mois + 4, 1)

                                If SC_RX_Start_Date = "SA" Then ' Saturday
                                    jour_semaine = 6
                                ElseIf SC_RX_Start_Date = "SU" Then ' Sunday
                                    jour_semaine = 0
                                ElseIf SC_RX_Start_Date = "MO" Then ' Monday
                                    jour_semaine = 1
                                ElseIf SC_RX_Start_Date = "TU" Then ' Tuesday
                                    jour_semaine = 2
                                ElseIf SC_RX_Start_Date = "WE" Then ' Wednesday
                                    jour_semaine = 3
                                ElseIf SC_RX_Start_Date = "TH" Then ' Thursday
                                    jour_semaine = 4
                                ElseIf SC_RX_Start_Date = "FR" Then ' Friday
                                    jour_semaine = 5
                                Else : Exit For '  can't determine which day
                                End If
                                ' verify if we have the same weekday
                                If Journee.DayOfWeek = jour_semaine Then  '   same  day of week 
                                    '... calculate the number of occurence of the weekDay
                                    ' if ouput = to the  number of occurence after month name> then we have a match 
                                    If ((Journee.Day + 6) \ 7) = CDbl(s2(jj).Substring(mois + 4, 1)) Then '      '6##2MTH03SU2##25:4##
                                        ' (Day + 6) \ 7 is the week-of-month ordinal: days 1–7
                                        ' give 1 and day 15 gives 3. It must equal the digit four
                                        ' characters past "MTH", so a match means "the nth such
                                        ' weekday of the month".
                                        mois = s2(jj).IndexOf("MTH")
                                        Tempstring3 = s2(jj).Substring(0, mois)
                                        Sum_Qty += CSng(Tempstring3)
                                    End If
                                End If
                            End If
                        End If 'if multiple months (MTH12)
                    ElseIf s2(jj).IndexOf("^"c) > 0 Then
                        si_one = s2(jj).IndexOf("^"c)
                        ' Text after "^" is a ":" list of days of the month. The quantity before
                        ' "^" is added when Journee's day is listed: "1^13:14" adds 1 on the 13th
                        ' and the 14th. A non-numeric value drops the remaining slots.
                        Tempstring3 = s2(jj).Substring(si_one + 1, Len(s2(jj)) - si_one - 1)
                        S3 = Split(Tempstring3, ":")
                        ' Each listed day is checked, so a repeated day such as "1^13:13" adds the
                        ' quantity twice on the 13th.
                        jour = 0
                        While jour <= S3.Length - 1
                            Try
                                mois = CInt(S3(jour))
                                If mois = Journee.Day Then
                                    si_one = s2(jj).IndexOf("^"c)
                                    Tempstring3 = s2(jj).Substring(0, si_one)
                                    Sum_Qty += CSng(Tempstring3)
                                End If
                            Catch ex As Exception
                                Exit For
                            End Try
                            jour = jour + 1
                        End While
                    ElseIf s2(jj).IndexOf("~") > 0 Then
                        Dim s20() As String
                        ' The quantity before "~" is added for each ":"-listed date that equals
                        ' Journee's date. An entry that fails to decode or convert is skipped
                        ' alone, and the remaining entries are still checked.
                        s20 = Split(s2(jj).Substring(s2(jj).IndexOf("~") + 1, s2(jj).Length - s2(jj).IndexOf("~") - 1), ":")
                        mois = 0
                        While mois <= s20.Length - 1
                            Try
                                If DateTime.Compare(REturn_Date(s20(mois), #12/31/2099#), Journee.Date) = 0 Then
                                    Tempstring3 = s2(jj).Substring(0, s2(jj).IndexOf("~"))
                                    Sum_Qty += CSng(Tempstring3)
                                End If
                            Catch ex As Exception
                            End Try
                            mois = mois + 1
                        End While

                    ElseIf s2(jj).IndexOf(")") > 0 And s2(jj).IndexOf("MTH") <= 0 Then
                        ' check for for example M##(-1##-1##-1##1##-1##-1##-1));Q##N##N##(MO##TH)##N:N;.......
                        si_one = s2(jj).IndexOf("(")
                        ' The quantity is the text before the first "("; if "(" is at position 0,
                        ' the whole slot text is used.
                        If si_one > 0 Then
                            Tempstring3 = s2(jj).Substring(0, si_one)
                        Else
                            Tempstring3 = s2(jj)
                        End If
                        si_one = s2(jj).IndexOf("(")
                        si_two = s2(jj).IndexOf(")")
                        ' The array is indexed by DayOfWeek, Sunday = 0. Only indices 0–6 are ever
                        ' set.
                        Dim tag(8) As Single
                        For mois = 0 To 7
                            tag(mois) = 0
                        Next
                        ' Each "(XX)" group is consumed from the front of the slot. For
                        ' "1(MO)(WE)", Monday and Wednesday get 1, so a Wednesday adds 1 and a
                        ' Tuesday adds 0. An unknown code stops the slot loop.
                        While si_two <> -1
                            TempString2 = s2(jj).Substring(si_one + 1, si_two - si_one - 1)
                            If UCase(TempString2) = "SU" Then 'Dimanche
                                tag(0) = Tempstring3
                            ElseIf UCase(TempString2) = "MO" Then 'Lundi
                                tag(1) = Tempstring3
                            ElseIf UCase(TempString2) = "TU" Then 'Mardi
                                tag(2) = Tempstring3
                            ElseIf UCase(TempString2) = "WE" Then 'Mercredi
                                tag(3) = Tempstring3
                            ElseIf UCase(TempString2) = "TH" Then 'Jeudi
                                tag(4) = Tempstring3
                            ElseIf UCase(TempString2) = "FR" Then ' Vendredi
                                tag(5) = Tempstring3
                            ElseIf UCase(TempString2) = "SA" Then 'Samedi
                                tag(6) = Tempstring3
                            Else
                                Exit For
                            End If
                            s2(jj) = s2(jj).Substring(si_two + 1, Len(s2(jj)) - si_two - 1)
                            si_one = s2(jj).IndexOf("(")
                            si_two = s2(jj).IndexOf(")")
                        End While
                        ' Days that no group names stay at 0 and add nothing.
                        Sum_Qty += tag(Journee.DayOfWeek)
                    Else ' M##1(MO##TU##WE##TH##FR)##N:N;....
                        ' A slot with no markers is taken as a plain quantity such as "1" or
                        ' "0.5". Text that does not convert throws out of the method, because this
                        ' line is outside any Try.
                        Sum_Qty += CSng(s2(jj))
                    End If

                Next

            End If
        End If

        ' ....... End of Analyse Old SIG

        eMAR_Med_Qty_Dans_Plage_SIG = Sum_Qty
    End Function


End Class

''' <summary>
''' Common printing routines used by other forms and programs: Custom Set Maker's labels and
''' DispBatch's reports (DispBatch links this file).
''' </summary>
Public Module Print_Common

    Public Function Reformat_According_to_Caps(ByVal L As String, Config_Val As String) As String
        If L IsNot Nothing Then
            If Config_Val = "All UpperCase" Then
                Return L.ToUpper
            ElseIf Config_Val = "All LowerCase" Then
                Dim L_Value As String
                L_Value = L.ToLower
                If L_Value.Length > 1 Then
                    Return L_Value.Substring(0, 1).ToUpper + L_Value.Substring(1, L_Value.Length - 1)
                Else
                    Return L_Value
                End If
            ElseIf Config_Val = "Optimized ( Default )" Then
                Return L
            ElseIf Config_Val = "As Received" Then
                Return L
            Else 'Defaults back to Optimized if config invalid 
                Return L
            End If
        Else
            Return L
        End If
    End Function
End Module

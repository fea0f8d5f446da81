''' <summary>
''' The counts of the last merge into ZENTAZA.NDC; Form1 fills New_NDC, Upd_NDC, No_Touch and Del_NDC
''' and the Show Details button opens it.
''' </summary>
Public Class Update_Detail

End Class

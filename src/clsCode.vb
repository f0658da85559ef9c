' Shifts each character by an amount set by its position and a start byte, with TextDecode
' subtracting that same shift.
Option Explicit On 
Option Strict On

Public Class clsCode
    Public Function TextCode(ByVal Start As Byte, ByVal Ctext As String) As String
        Dim Pos As Integer
        Dim Retext As String = ""
        For Pos = 1 To Len(Ctext)
            ' The shift is (Pos + Start) * Pos, e.g. Start 0, Pos 1, "A" (65) gives 66, "B".
            Dim Number As Long = ((Pos + Start) * Pos) + Asc(Mid(Ctext, Pos, 1))
            Number = Number Mod 255
            If Number = 0 Then Number = 255
            Retext += Chr(CInt(Number))
        Next

        Return Retext
    End Function

    Public Function TextDecode(ByVal Start As Byte, ByVal Ctext As String) As String
        Dim Pos As Integer
        Dim Retext As String = ""
        For Pos = 1 To Len(Ctext)
            Dim Faktor As Long = (Pos + Start) * Pos
            Dim Faktor2 As Long = Faktor \ 255
            ' Adds back whole multiples of 255 from the shift, then lifts negatives by 255: shift
            ' 1 and "B" give 65, "A".
            Dim Number As Long = (255 * Faktor2) + Asc(Mid(Ctext, Pos, 1)) - Faktor
            If Number < 0 Then Number += 255
            Retext += Chr(CInt(Number))
        Next

        Return Retext
    End Function
End Class

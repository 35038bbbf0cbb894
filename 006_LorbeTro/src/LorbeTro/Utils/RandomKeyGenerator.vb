' Builds random keys from two caller-supplied character sets. The write-only properties store the
' letters, digits and length, and they must be set before Generate reads them. Every random draw
' comes from one cryptographic generator shared by all instances.
Imports System.Security.Cryptography
Imports System.Text

Namespace LorbeTro.Utils
Public Class RandomKeyGenerator
    Dim lets As String
    Dim nums As String
    Dim wordLength As Integer
    Dim letArray() As Char
    Dim numArray() As Char

    Private Shared ReadOnly rng As RandomNumberGenerator = RandomNumberGenerator.Create()

    Public WriteOnly Property KeyLetters As String
        Set(ByVal value As String)
            lets = value
        End Set
    End Property

    Public WriteOnly Property KeyNumbers As String
        Set(ByVal value As String)
            nums = value
        End Set
    End Property

    Public WriteOnly Property KeyChars As Integer
        Set(ByVal value As Integer)
            wordLength = value
        End Set
    End Property

    ' random value in the range [0, 1)
    Private Shared Function NextRandom() As Single
        Dim bytes(3) As Byte
        rng.GetBytes(bytes)
        ' Keeps the top 24 bits and divides by 2^24, so the largest result, 16777215/16777216, is
        ' exact as a Single and still below 1; top bits of 8388608 give 0.5.
        Return CSng((BitConverter.ToUInt32(bytes, 0) >> 8) / 16777216.0)
    End Function

    Public Function Generate() As String
        Dim strPassword As New StringBuilder()
        Dim loopCreate As Integer
        Dim numPosition As Single
        Dim chooseNum As Short
        Dim val As String

        letArray = lets.ToCharArray()
        numArray = nums.ToCharArray()

        For loopCreate = 1 To wordLength
            numPosition = NextRandom() ' random value position
            chooseNum = 0

            ' An even CInt(x × 1000) picks a letter and an odd one picks a digit. Index 0 of
            ' either set is never used because results below 1 are redrawn, so each set needs at
            ' least two characters or this redraw loop never ends.
            If CInt(numPosition * 1000) Mod 2 = 0 Then ' value is even?
                While chooseNum < 1
                    chooseNum = Convert.ToInt16(letArray.GetUpperBound(0) * numPosition) ' pick a random letter and make sure its not 0
                    If chooseNum < 1 Then numPosition = NextRandom()
                End While

                val = letArray(chooseNum)
                ' For example, with "abcdef" (upper bound 5) and 0.634: 634 is even, 5 × 0.634
                ' rounds to 3 ('d'), and 3 × 0.634 × 1000 = 1902 ends in 2, so the letter becomes
                ' "D".
                If (CInt(chooseNum * numPosition * 1000) Mod 10) <> 0 Then
                    val = letArray(chooseNum).ToString()
                    val = val.ToUpper() ' make it uppercase
                End If
                strPassword.Append(val)
            Else
                While chooseNum < 1
                    chooseNum = Convert.ToInt16(numArray.GetUpperBound(0) * numPosition) ' pick an random number
                    If chooseNum < 1 Then numPosition = NextRandom()
                End While

                strPassword.Append(numArray(chooseNum))
            End If
        Next

        Return strPassword.ToString()
    End Function
End Class
End Namespace

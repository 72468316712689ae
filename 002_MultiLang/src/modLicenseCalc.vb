Option Strict On
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

''' <summary>
''' Checks a license key against the owner name and sets the module's public licensing state.
''' CalcLicenseCount turns the "part-part" key into a number and subtracts BasisKey's weighted
''' character sum. It decodes the remainder with the checksum and XOR mask that BasisKey leaves in
''' mlQuersumme and lXOR, so BasisKey must run before any encode or decode. Certain decoded counts
''' select company or dated trial licenses.
''' </summary>
Module modLicenseCalc

    Public mLicensedOwner As String
    Public mLicenseCount As Integer

    Public mChancesLeft As Integer = 3
    Public IsLicensed As Boolean = False
    Public IsCompanyLicense As Boolean = False

    Private Const LIC_COUNTMAX As Integer = 255 ' maximum size of a single-user license

    ' Maskiert einen 32-Bit Long-Untargetatscode als vorzeichenlose Zahl
    Private Const Mask32 As Long = &HFFFFFFFFL


Private mlQuersumme As Long
Private lXOR As Long


' Eine sehr einfache Prüfsummenberechnung
Private Function BasisKey(ByVal sLicenseOwner As String) As Long

    Dim i As Integer

    Dim lLength As Integer
    Dim lData As Long
    Dim ch As Char

    Dim lPos() As Integer

    ' License key table (values not included)
    lPos = New Integer(99) {}

    mlQuersumme = 0

    lLength = sLicenseOwner.Length

    If lLength > lPos.Length Then
        lLength = lPos.Length
    End If

    For i = 1 To lLength
        ch = sLicenseOwner.Chars(i - 1)

        lData = lData + CLng(lPos(i)) * Convert.ToInt16(ch)
        mlQuersumme = mlQuersumme + Convert.ToInt16(ch)

    Next i

    ' Einfache Quersumme - für die Verschlüsselung der Benutzeranzahl
    mlQuersumme = mlQuersumme And &H7FFF
    ' The low and high 16-bit halves both carry the checksum; a checksum of 5 gives 5 + &H50000 =
    ' &H50005.
    lXOR = mlQuersumme + (&H10000 * mlQuersumme And &H3FFFFFFF)

    Return ((lData))

End Function

' Verschlüsselung der Benutzeranzahl
Private Function EncodeLicenseCount(ByVal lCount As Integer) As Integer

    ' Multiplying by the checksum and by 100 before the XOR lets decoding reject values that are
    ' not whole multiples.
    EncodeLicenseCount = CInt(mlQuersumme * lCount * 100 Xor lXOR)
End Function

Private Function DecodeLicenseCount(ByVal lKey As Long) As Integer

    Dim lCount As Double
    ' Example: with checksum 5, the encoded value 1000 Xor &H50005 decodes to 1000 / 5 / 100 = 2.
    ' An empty owner gives a zero checksum, and the division then yields infinity or NaN, which
    ' fails the range test.
    lCount = ((lKey) Xor lXOR) / mlQuersumme / 100

    ' A result that is not a whole number from 1 to 255 skips the Return, and the function gives
    ' the Integer default 0, which the caller treats as unlicensed.
    If VB.Int(lCount) = lCount And lCount <= LIC_COUNTMAX And lCount > 0 Then

        ' Gültiger Key
        Return (CInt(lCount))

    End If

End Function

Sub CalcLicenseCount(ByVal sLicenseOwner As String, ByVal Key As String)

    ' Both flags are reset first, so an empty or invalid key leaves the module unlicensed.
    IsLicensed = False
    IsCompanyLicense = False

    If Key IsNot Nothing AndAlso Key.Length > 0 Then
        Dim lKey As Long
        Dim lBasisKey As Long
        Dim lDiff As Long

        lKey = UnformatKey(Key)
        lBasisKey = BasisKey(sLicenseOwner)

        ' Low-Word ermitteln. Das High-Word speichert die Prüfsumme des Benutzernamens
        lDiff = ((lKey) - lBasisKey) And Mask32

        ' The mask keeps the difference non-negative within 32 bits when the key is smaller than
        ' the base value.
        mLicenseCount = DecodeLicenseCount(lDiff)

        If mLicenseCount > 0 Then

            IsLicensed = True

            ' Counts 243 to 255 mean a company license of 2 to the power of (count minus 241)
            ' users; for example, 243 gives 4.
            If mLicenseCount >= (241 + 2) Then
                ' A new license type: one that allows for
                ' using MultiLang on one machine, but with unlimited users.
                IsCompanyLicense = True
                mLicenseCount = CInt(2 ^ (mLicenseCount - 241))
            End If

            ' For count 240 the owner name must start with the expiry date as yyyyMMdd. Adding one
            ' day before comparing with now keeps the whole expiry day valid. Short names or bad
            ' dates end in the Catch and leave the module unlicensed.
            If mLicenseCount = 240 Then
                ' A time-wise license
                Try
                    Dim year As String = sLicenseOwner.Substring(0, 4)
                    Dim month As String = sLicenseOwner.Substring(4, 2)
                    Dim day As String = sLicenseOwner.Substring(6, 2)
                    Dim yearInt = Convert.ToInt32(year)
                    Dim monthInt = Convert.ToInt32(month)
                    Dim dayInt = Convert.ToInt32(day)

                    Dim thisMoment As System.DateTime = Now
                    Dim trialDateOver As New System.DateTime(yearInt, monthInt, dayInt)
                    If trialDateOver.AddDays(1) > thisMoment Then
                        mLicenseCount = 1
                    Else
                        mLicenseCount = 0
                        IsLicensed = False

                        clsMessage.ShowMessage(String.Format(MLString.ml_string(1404, "Trial period expired on {0:D}"), trialDateOver), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)

                    End If
                Catch ex As Exception
                    clsMessage.ShowMessage("Exception decoding end of trial period", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                    mLicenseCount = 0
                    IsLicensed = False
                End Try
            End If

        End If

    End If


End Sub

' Unformat a key string
Private Function UnformatKey(ByVal Key As String) As Long
    Dim astr() As String
    Dim lWordL As Integer
    Dim lWordH As Integer
    Dim lKey As Long

    ' A key must contain exactly one dash; otherwise 0 is returned.
    astr = Split(Key, "-")
    If astr.Length <> 2 Then Return (0) ' Invalid

    lWordL = CInt(astr(0))
    lWordH = CInt(astr(1))

    ' The first part is scaled by 65536 and the second added; for example, "3-7" gives 196615.
    lKey = lWordL * &H10000L + lWordH
    lKey = lKey And (-1L)
    Return (lKey)

End Function


End Module

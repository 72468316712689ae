' Keeps the text of a resource.h header in memory and uses it to hand out new resource and control
' IDs. It inserts matching #define lines and keeps the _APS_NEXT_RESOURCE_VALUE and
' _APS_NEXT_CONTROL_VALUE lines one above the highest ID given out. The constructor loads the file
' and raises the caller's starting highest IDs from those two lines. The New* methods then advance
' the counters, edit the text and set mDirty, and Save (also called by Dispose) writes the text
' back. With an empty, missing or unreadable path the text stays Nothing, so IDs are still counted
' but nothing is inserted or written.
#Region "Imports"
Imports System
Imports System.IO
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
#End Region

Public Class clsResH
    Implements IDisposable

#Region "Member Variables"
    ''' <summary>
    ''' The value is either hex with a 0x or 0X prefix or decimal without a leading zero, so a value
    ''' such as 0 or 010 does not match and is neither read nor rewritten.
    ''' </summary>
    Private mRegExNextResource As New Regex("#define\s+_APS_NEXT_RESOURCE_VALUE\s+(?<value>(0(x|X)[0-9a-fA-F]+)|([1-9][0-9]*))")
    Private mRegExNextControl As New Regex("#define\s+_APS_NEXT_CONTROL_VALUE\s+(?<value>(0(x|X)[0-9a-fA-F]+)|([1-9][0-9]*))")
    ''' <summary>
    ''' Matches at the start of every line; matched from a given position it finds where the next
    ''' line begins, which is where new #define lines go.
    ''' </summary>
    Private mRegExNextLine As New Regex("^", RegexOptions.Multiline)
    Private mResHPath As String = Nothing
    Private mFullText As String = Nothing
    Private mHighestIDName As String = ""
    ''' <summary>
    ''' The next resource ID is always this value plus one; mHighestControlIDValue plays the same
    ''' role for control IDs.
    ''' </summary>
    Private mHighestIDValue As Integer = -1
    Private mHighestControlIDName As String = ""
    Private mHighestControlIDValue As Integer = -1
    ''' <summary>
    ''' Set once Save finds the file read-only; every later Save then returns at once, so further
    ''' edits stay in memory only.
    ''' </summary>
    Private mIsReadOnly As Boolean = False
    Private mDirty As Boolean = False
#End Region

#Region "Construction and Destruction"
    Private disposedValue As Boolean ' To detect redundant calls

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code. Put cleanup code in Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Pending edits are saved only when disposing is True; the text is released in either case,
    ''' and repeat calls do nothing more.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Call Save()
            End If

            mFullText = Nothing
        End If
        Me.disposedValue = True
    End Sub


    Public Sub New(ByVal ResHPath As String, _
                   ByVal HighestIDName As String, _
                   ByVal HighestIDValue As Integer, _
                   ByVal HighestControlIDName As String, _
                   ByVal HighestControlIDValue As Integer)
        Dim rm As Match

        ' load the existing resource.h file if it exists,
        ' and parse it, updating the highest resource ID
        mResHPath = ResHPath
        mFullText = Nothing
        mHighestIDName = HighestIDName
        mHighestIDValue = HighestIDValue
        mHighestControlIDName = HighestControlIDName
        mHighestControlIDValue = HighestControlIDValue
        ' A Nothing path throws on Length here, while an empty path just skips loading.
        If ResHPath.Length > 0 Then
            If IO.File.Exists(ResHPath) Then
                SaveFileIfOpen(ResHPath)
                Dim sr As StreamReader
                Try
                    ' The True argument lets a byte order mark override Encoding.Default when
                    ' reading, while Save always writes UTF-16, so a file read as ANSI is saved in
                    ' another encoding.
                    sr = New StreamReader(ResHPath, Encoding.Default, True)
                Catch ex As Exception
                    Log("Failed to open file {0}", ResHPath)
                    ' An open failure is only logged; mFullText stays Nothing, which makes every
                    ' later text edit and Save a no-op.
                    sr = Nothing
                End Try
                If sr IsNot Nothing Then
                    mFullText = sr.ReadToEnd
                    sr.Close()
                    sr.Dispose()
                    sr = Nothing
                    rm = mRegExNextResource.Match(mFullText)
                    If rm.Success Then
                        Dim grp As System.Text.RegularExpressions.Group = rm.Groups.Item("value")
                        Dim strValue As String = grp.Value
                        Dim lngValue As Integer
                        ' The prefix is stripped because NumberStyles.HexNumber does not accept
                        ' 0x; a decimal value beyond Integer range throws an OverflowException
                        ' that this constructor does not catch.
                        If strValue.ToLower.StartsWith("0x") Then
                            lngValue = Integer.Parse(strValue.Substring(2), NumberStyles.HexNumber)
                        Else
                            lngValue = Integer.Parse(strValue)
                        End If
                        ' The file stores the next free value, so the highest used is one less:
                        ' 0x0066 (102) gives 101, and Math.Max keeps a larger value passed by the
                        ' caller, such as 120.
                        mHighestIDValue = Math.Max(mHighestIDValue, lngValue - 1)
                    End If
                    rm = mRegExNextControl.Match(mFullText)
                    If rm.Success Then
                        Dim grp As System.Text.RegularExpressions.Group = rm.Groups.Item("value")
                        Dim strValue As String = grp.Value
                        Dim lngValue As Integer
                        If strValue.ToLower.StartsWith("0x") Then
                            lngValue = Integer.Parse(strValue.Substring(2), NumberStyles.HexNumber)
                        Else
                            lngValue = Integer.Parse(strValue)
                        End If
                        ' Same rule for controls: _APS_NEXT_CONTROL_VALUE 1001 gives a highest
                        ' control ID of 1000 unless the caller passed more.
                        mHighestControlIDValue = Math.Max(mHighestControlIDValue, lngValue - 1)
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region "Public Properties and Methods"
    Public Sub Save()
        ' if the file is not marked as undergoing a read only change,
        ' and we have dirty data, write it
        If mFullText Is Nothing OrElse Not mDirty OrElse mIsReadOnly Then Exit Sub
        mIsReadOnly = CheckOutAndCheckReadOnly(mResHPath)
        If mIsReadOnly Then Exit Sub
        Dim sw As StreamWriter
        Try
            ' False overwrites the whole file with mFullText; Encoding.Unicode writes UTF-16
            ' little-endian with a byte order mark.
            sw = New StreamWriter(mResHPath, False, System.Text.Encoding.Unicode)
        Catch ex As Exception
            Log("Failed to open output file {0}", mResHPath)
            clsMessage.ShowMessage(String.Format(MLString.ml_string(1416, "Failed to open resource file {0}{1}{0}in order to update the resources"), vbCrLf, mResHPath), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            sw = Nothing
        End Try
        If sw IsNot Nothing Then
            sw.Write(mFullText)
            sw.Close()
            sw.Dispose()
            sw = Nothing
            ' mDirty is cleared only after a successful write, so a failed open leaves the edits
            ' pending for the next Save, including the one from Dispose.
            mDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Only ever raises the counter: with a highest of 120, IDValue 150 sets it to 150 and rewrites
    ''' the line to 151, while IDValue 100 changes nothing; it does not set mDirty itself.
    ''' </summary>
    Public Sub AdjustNextResourceValue(ByVal IDValue As Integer)
        If mFullText Is Nothing Then Exit Sub
        If IDValue > mHighestIDValue Then
            mHighestIDValue = IDValue
            mFullText = mRegExNextResource.Replace(mFullText, String.Format("#define _APS_NEXT_RESOURCE_VALUE        {0}", IDValue + 1))
        End If
    End Sub


    ''' <summary>
    ''' Inserts a define for a caller-chosen symbol and value before the first ID-prefixed define
    ''' with a larger value, so defines stay in ascending order.
    ''' </summary>
    Public Sub NewStringID(ByVal Symbol As String, ByVal IDValue As Integer)
        If mFullText Is Nothing Then Exit Sub
        AdjustNextResourceValue(IDValue)
        Dim InsertionPoint As Integer = 0
        Dim rm As Match = Nothing
        ' Only symbols starting with ID and having plain decimal values are considered; hex values
        ' and other names are passed over.
        Dim rmc As MatchCollection = Regex.Matches(mFullText, "#define\s+(?<name>ID[^\s\(]+)\s+(?<value>[0-9]+)")
        For Each rm In rmc
            Dim grp As System.Text.RegularExpressions.Group = rm.Groups.Item("value")
            Dim strValue As String = grp.Value
            Dim lngValue As Integer = Integer.Parse(strValue)
            If lngValue > IDValue Then
                InsertionPoint = rm.Index
                Exit For
            End If
        Next rm
        ' if we didn't find a definition with a higher value, locate
        ' the end of the last definition
        If InsertionPoint = 0 Then
            If rm IsNot Nothing AndAlso rmc.Count > 0 Then
                rm = mRegExNextLine.Match(mFullText, rm.Index + rm.Length)
                InsertionPoint = rm.Index
            End If
        End If

        ' insert the new resource definition
        Dim strDefine As String = String.Format("#define {0,-31} {1}", Symbol, IDValue.ToString) & vbCrLf
        mFullText = mFullText.Insert(InsertionPoint, strDefine)
        mDirty = True
    End Sub


    ''' <summary>
    ''' Allocates the next resource ID and returns it as a string: with mHighestIDValue 105 it
    ''' returns "106" and sets the next-resource line to 107. The define goes right after the
    ''' previously allocated symbol so new IDs stay grouped, otherwise it is placed by value.
    ''' </summary>
    Public Sub NewResourceIDWithSymbol(ByVal Symbol As String, ByRef IDValue As String)
        Dim strValue As String

        IDValue = CStr(mHighestIDValue + 1)
        If mFullText IsNot Nothing Then
            mFullText = mRegExNextResource.Replace(mFullText, String.Format("#define _APS_NEXT_RESOURCE_VALUE        {0}", CDbl(IDValue) + 1))
            Dim InsertionPoint As Integer = 0
            ' The trailing \s+ stops a longer name such as IDS_A1 from matching when
            ' mHighestIDName is IDS_A.
            Dim rm As Match = Regex.Match(mFullText, "#define\s+" & mHighestIDName & "\s+")
            If rm.Success Then
                rm = mRegExNextLine.Match(mFullText, rm.Index + rm.Length)
                InsertionPoint = rm.Index
            Else
                Dim rmc As MatchCollection = Regex.Matches(mFullText, "#define\s+(?<name>ID[^\s\(]+)\s+(?<value>[0-9]+)")
                For Each rm In rmc
                    Dim grp As System.Text.RegularExpressions.Group = rm.Groups.Item("value")
                    strValue = grp.Value
                    Dim lngValue As Integer = Integer.Parse(strValue)
                    If lngValue > CDbl(IDValue) Then
                        InsertionPoint = rm.Index
                        Exit For
                    End If
                Next rm
                ' if we didn't find a definition with a higher value, locate
                ' the end of the last definition
                If InsertionPoint = 0 Then
                    If rmc.Count > 0 Then
                        rm = mRegExNextLine.Match(mFullText, rm.Index + rm.Length)
                        InsertionPoint = rm.Index
                    End If
                End If
            End If

            ' insert the new resource definition
            strValue = String.Format("#define {0,-31} {1}", Symbol, IDValue) & vbCrLf
            mFullText = mFullText.Insert(InsertionPoint, strValue)
            mDirty = True
        End If
        ' Counters and the last symbol advance even when no file is loaded, so IDs keep increasing
        ' without one.
        mHighestIDValue = CInt(IDValue)
        mHighestIDName = Symbol
    End Sub

    ''' <summary>
    ''' Prefix IDS_ with highest 105 yields IDS_106 and "106"; NewResourceIDWithSymbol computes the
    ''' same value again because the counter has not moved yet.
    ''' </summary>
    Public Sub NewResourceIDWithPrefix(ByVal Prefix As String, ByRef Symbol As String, ByRef IDValue As String)
        IDValue = CStr(mHighestIDValue + 1)
        Symbol = Prefix & IDValue.ToString
        Call NewResourceIDWithSymbol(Symbol, IDValue)
    End Sub

    ''' <summary>
    ''' Same steps as NewResourceIDWithSymbol but with the control counter, the last control symbol
    ''' and _APS_NEXT_CONTROL_VALUE; the value-ordered fallback still compares against all
    ''' ID-prefixed defines, resources included.
    ''' </summary>
    Public Sub NewControlID(ByVal Symbol As String, ByRef IDValue As String)
        Dim strValue As String

        IDValue = CStr(mHighestControlIDValue + 1)
        If mFullText IsNot Nothing Then
            mFullText = mRegExNextControl.Replace(mFullText, String.Format("#define _APS_NEXT_CONTROL_VALUE         {0}", CDbl(IDValue) + 1))
            Dim InsertionPoint As Integer = 0
            Dim rm As Match = Regex.Match(mFullText, "#define\s+" & mHighestControlIDName & "\s+")
            If rm.Success Then
                rm = mRegExNextLine.Match(mFullText, rm.Index + rm.Length)
                InsertionPoint = rm.Index
            Else
                Dim rmc As MatchCollection = Regex.Matches(mFullText, "#define\s+(?<name>ID[^\s\(]+)\s+(?<value>[0-9]+)")
                For Each rm In rmc
                    Dim grp As System.Text.RegularExpressions.Group = rm.Groups.Item("value")
                    strValue = grp.Value
                    Dim lngValue As Integer = Integer.Parse(strValue)
                    If lngValue > CDbl(IDValue) Then
                        InsertionPoint = rm.Index
                        Exit For
                    End If
                Next rm
                ' if we didn't find a definition with a higher value, locate
                ' the end of the last definition
                If InsertionPoint = 0 Then
                    If rmc.Count > 0 Then
                        rm = mRegExNextLine.Match(mFullText, rm.Index + rm.Length)
                        InsertionPoint = rm.Index
                    End If
                End If
            End If

            ' insert the new resource definition
            strValue = String.Format("#define {0,-31} {1}", Symbol, IDValue) & vbCrLf
            mFullText = mFullText.Insert(InsertionPoint, strValue)
            mDirty = True
        End If
        mHighestControlIDValue = CInt(IDValue)
        mHighestControlIDName = Symbol
    End Sub

    ''' <summary>
    ''' Prefix IDC_ with highest control ID 1000 yields IDC_1001 and "1001".
    ''' </summary>
    Public Sub NewControlID(ByVal Prefix As String, ByRef Symbol As String, ByRef IDValue As String)
        IDValue = CStr(mHighestControlIDValue + 1)
        Symbol = Prefix & IDValue.ToString

        Call NewControlID(Symbol, IDValue)
    End Sub

#End Region

End Class

' Supplies 17x16 toolbox pictures for components, types or type names, keeping them in an
' in-memory dictionary keyed by full type name and backed by an XML file in the user's application
' data folder. The constructor loads every stored bitmap into the dictionary, so later hits need
' no reflection. On a miss, ToolboxPictureFromType tries the type's ToolboxBitmapAttribute, then a
' .bmp manifest resource in its assembly, then a built-in default image. Each newly found picture
' is stored as a row and the file rewritten; the default is cached only in memory, so its lookup
' repeats in a new session.
Imports System.ComponentModel
Imports System.IO

Friend Class clsToolboxBitmapCacheXml2
    Private CacheFileName As String
    ''' <summary>
    ''' Scratch canvas shared by every lookup; pictures are drawn one pixel in from the left and
    ''' then copied with New Bitmap, so each returned bitmap is unaffected by later drawing.
    ''' </summary>
    Private Bmp1716 As New Bitmap(17, 16)
    Private Grap As Graphics = Graphics.FromImage(Bmp1716)
    Private ds As ToolboxBitmapCache
    Private Cache As New SortedDictionary(Of String, Bitmap)

    Public Sub New()
        Dim ApplicationData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Dim MultiLangDir As String = ApplicationData & "\MultiLang.Net"
        Directory.CreateDirectory(MultiLangDir)
        CacheFileName = MultiLangDir & "\ToolboxBitmapCache.xml"

        ds = New ToolboxBitmapCache()
        If File.Exists(CacheFileName) Then
            ds.ReadXml(CacheFileName)
            Dim DoneSomething As Boolean = False
            ' Walks backwards so deleting a row does not shift rows still to be visited; when a
            ' ProgID is already in the dictionary, because a later row of the file claimed it,
            ' this row is deleted and the file rewritten.
            For I As Integer = ds.ToolboxBitmap.Count - 1 To 0 Step -1
                Dim Row As ToolboxBitmapCache.ToolboxBitmapRow = ds.ToolboxBitmap(I)
                If Cache.ContainsKey(Row.ProgID) Then
                    Row.Delete()
                    DoneSomething = True
                Else
                    Dim ByteArray() As Byte = Row.Bitmap
                    Dim Stream As New MemoryStream()
                    Stream.Write(ByteArray, 0, ByteArray.Length)
                    Stream.Position = 0
                    Dim Bmp As Bitmap = New Bitmap(Stream)
                    Cache.Add(Row.ProgID, Bmp)

                End If
            Next
            If DoneSomething Then
                ds.WriteXml(CacheFileName)
            End If
        Else
            ' With no file yet, writes the empty dataset so the file exists for later rewrites.
            ds.WriteXml(CacheFileName)
        End If
    End Sub

    Public Function ToolboxPicture(Comp As IComponent) As Bitmap
        Dim Typ As Type = Comp.GetType()
        Return ToolboxPictureFromType(Typ)
    End Function

    Public Function ToolboxPictureFromProgID(ProgID As String) As Bitmap
        Try
            If Cache.ContainsKey(ProgID) Then
                Return Cache(ProgID)
            Else
                ' When no type of that name is found, Type.GetType gives Nothing and
                ' ToolboxPictureFromType's catch returns Nothing, so that path logs nothing.
                Dim ProgIDType As Type = Type.GetType(ProgID)
                Return ToolboxPictureFromType(ProgIDType)
            End If
        Catch ex As Exception
            Log("Error getting toolbox bitmap for {0}", ProgID)
            Return Nothing
        End Try
    End Function

    Public Function ToolboxPictureFromType(CompType As Type) As Bitmap
        Try
            Dim Ret As Bitmap = Nothing
            Dim CompType2 As String = CompType.FullName

            If Cache.ContainsKey(CompType2) Then
                ToolboxPictureFromType = Cache(CompType2)
            Else
                Dim Attr As Attribute = Attribute.GetCustomAttribute(CompType, GetType(System.Drawing.ToolboxBitmapAttribute))
                Dim AttrBmp As System.Drawing.ToolboxBitmapAttribute = TryCast(Attr, System.Drawing.ToolboxBitmapAttribute)
                Dim Success As Boolean = False
                If AttrBmp IsNot Nothing Then
                    Grap.Clear(Color.White)
                    Grap.DrawImage(AttrBmp.GetImage(CompType), 1, 0)
                    Ret = New Bitmap(Bmp1716)
                    Success = True
                Else
                    Try
                        Dim CompType3 As String = CompType2
                        ' These types have no resource of their own and borrow their container's
                        ' bitmap, e.g. a StatusBarPanel looks up the resource
                        ' System.Windows.Forms.StatusBar.bmp.
                        If CompType2 = "System.Windows.Forms.MenuItem" Then
                            CompType3 = "System.Windows.Forms.MenuStrip"
                        ElseIf CompType2 = "System.Windows.Forms.ToolBarButton" Then
                            CompType3 = "System.Windows.Forms.ToolBar"
                        ElseIf CompType2 = "System.Windows.Forms.StatusBarPanel" Then
                            CompType3 = "System.Windows.Forms.StatusBar"
                        End If

                        Dim Assembly As Reflection.Assembly = Reflection.Assembly.GetAssembly(CompType)
                        Dim Stream As Stream = Assembly.GetManifestResourceStream(CompType3 & ".bmp")
                        If Stream IsNot Nothing Then
                            Dim Bmp As Bitmap = New Bitmap(Stream)
                            If Bmp IsNot Nothing Then
                                ' The bottom-left pixel (0,15) is taken as the background colour
                                ' and made transparent before drawing onto the white canvas.
                                Dim col As Color = Bmp.GetPixel(0, 15)
                                Bmp.MakeTransparent(col)
                                Grap.Clear(Color.White)
                                Grap.DrawImage(Bmp, 1, 0)
                                Ret = New Bitmap(Bmp1716)
                                Success = True
                                Bmp.Dispose()
                            End If
                            Stream.Dispose()
                        End If
                    Catch
                    End Try
                End If
                If Not Success Then
                    'failure of both, use default
                    ToolboxPictureFromType = My.Resources.ImageResources.Control
                    Cache.Add(CompType2, ToolboxPictureFromType)
                Else
                    ToolboxPictureFromType = Ret
                    Cache.Add(CompType2, ToolboxPictureFromType)
                    Dim Mem As New MemoryStream
                    Ret.Save(Mem, System.Drawing.Imaging.ImageFormat.Bmp)
                    ' Stores the BMP bytes under the full type name and rewrites the entire XML
                    ' file for each new picture.
                    ds.ToolboxBitmap.AddToolboxBitmapRow(CompType2, Mem.ToArray)
                    ds.WriteXml(CacheFileName)
                End If
            End If

        Catch
            Return Nothing
        End Try
    End Function

End Class

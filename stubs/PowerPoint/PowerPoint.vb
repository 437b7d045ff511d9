' A stand-in for Microsoft PowerPoint's automation object ("PowerPoint.Application"), for machines
' without Office: OfficeConnection.ExportToPowerPoint reaches it through CreateObject. It keeps one
' picture per slide and SaveAs writes them as a zip of PNGs (slide1.png, slide2.png, ...).
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.InteropServices

<ProgId("PowerPoint.Application")>
Public Class Application
    Public Property Visible As Boolean
    Public ReadOnly Property Presentations As New Presentations

    Public Sub Activate()
    End Sub
End Class

Public Class Presentations
    Public Function Add() As Presentation
        Return New Presentation
    End Function
End Class

Public Class Presentation
    Public ReadOnly Property PageSetup As New PageSetup
    Public ReadOnly Property Slides As New Slides

    Public Sub SaveAs(fileName As String)
        Using zip As New ZipArchive(File.Create(fileName), ZipArchiveMode.Create)
            For n = 1 To Slides.Count
                Dim picture = Slides.Items(n - 1).Shapes.Picture
                If picture Is Nothing Then Continue For
                Using s = zip.CreateEntry($"slide{n}.png").Open()
                    s.Write(picture, 0, picture.Length)
                End Using
            Next
        End Using
    End Sub
End Class

Public Class PageSetup
    ' Points, as PowerPoint's default 16:9 slide.
    Public Property SlideWidth As Single = 960
    Public Property SlideHeight As Single = 540
End Class

Public Class Slides
    Friend ReadOnly Items As New List(Of Slide)

    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Public Function Add(index As Integer, layout As Integer) As Slide
        Dim slide As New Slide
        Items.Insert(index - 1, slide)
        Return slide
    End Function
End Class

Public Class Slide
    Public ReadOnly Property Shapes As New Shapes
End Class

Public Class Shapes
    Friend Picture As Byte()

    ' The file is read now, since the caller deletes it once the presentation is saved.
    Public Sub AddPicture(fileName As String, linkToFile As Integer, saveWithDocument As Integer,
                          left As Single, top As Single, width As Single, height As Single)
        Picture = File.ReadAllBytes(fileName)
    End Sub
End Class

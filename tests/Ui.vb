Imports System.Threading

''' <summary>
''' Runs test bodies on one STA thread with a message loop, where the program's default form
''' instances (My.Forms) live, as they do when the program runs.
''' </summary>
Public Module Ui
    Private host As Control

    Public Sub Run(body As Action)
        If host Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    host = New Control()
                                    host.CreateControl()
                                    ready.Set()
                                    System.Windows.Forms.Application.Run()
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            ready.WaitOne()
        End If
        Dim failure As Exception = Nothing
        host.Invoke(Sub()
                        Try
                            body()
                        Catch ex As Exception
                            failure = ex
                        Finally
                            For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList()
                                f.Close()
                            Next
                        End Try
                    End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub
    ''' <summary>
    ''' Raises a key's KeyDown on a box, as pressing the key there does.
    ''' </summary>
    Public Sub Press(box As Control, key As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {New KeyEventArgs(key)})
    End Sub
    ''' <summary>
    ''' Runs a step while a timer closes any message box it raises, so a refused entry shows as a
    ''' failed check rather than a wait.
    ''' </summary>
    Public Sub Dismissing(body As Action)
        Dim t As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each d As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                   d.Close()
                               Next
                           End Sub
        t.Start()
        body()
        t.Dispose()
    End Sub
    ''' <summary>
    ''' True when a pixel of the given colour lies in the rectangle of the image.
    ''' </summary>
    Public Function Holds(img As Image, area As Rectangle, c As Color) As Boolean
        Dim b As New Bitmap(img)
        For x = area.Left To area.Right - 1
            For y = area.Top To area.Bottom - 1
                If b.GetPixel(x, y).ToArgb() = c.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function
End Module

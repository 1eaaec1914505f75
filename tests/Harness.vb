Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a synthetic run written to a folder, reflection on the forms' private
''' members, and a Windows Forms timer that answers the modal forms a job opens.
''' </summary>
Friend Module Harness

    Private Const Members As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' Writes name.unc and name.tem into dir: 351 steps from 60 to 95 degrees. Wells 1-8 melt at
    ''' 80, wells 9-16 at 82, wells 17-24 a fifth at 75 and the rest at 85, well 25 (A4) at 80 over
    ''' a wider range, wells 26-32 at 80 over ranges a little wider each, the others at 80.
    ''' </summary>
    Function WriteRun(ByVal dir As String, Optional ByVal name As String = "run1") As String
        Directory.CreateDirectory(dir)
        Dim unc As New Text.StringBuilder, tem As New Text.StringBuilder
        For s As Integer = 0 To 350
            Dim t As Double = 60 + s / 10
            tem.Append(t.ToString("0.0", CultureInfo.InvariantCulture)).Append(vbLf)
            For w As Integer = 1 To 96
                Dim f As Double = Melt(t, 80)
                If w > 8 And w <= 16 Then f = Melt(t, 82)
                If w > 16 And w <= 24 Then f = 0.2 * Melt(t, 75) + 0.8 * Melt(t, 85)
                If w = 25 Then f = Melt(t, 80, 1.5)
                If w > 25 And w <= 32 Then f = Melt(t, 80, 0.6 + (w - 25) / 20)
                unc.Append((2000 + w + 6000 * f - 10 * (t - 60)).ToString("0.0", CultureInfo.InvariantCulture)).Append(vbTab)
            Next
            unc.Append(vbLf)
        Next
        Dim file As String = Path.Combine(dir, name & ".unc")
        IO.File.WriteAllText(file, unc.ToString)
        IO.File.WriteAllText(Path.Combine(dir, name & ".tem"), tem.ToString)
        Return file
    End Function

    Private Function Melt(ByVal t As Double, ByVal tm As Double, Optional ByVal width As Double = 0.6) As Double
        Return 1 / (1 + Math.Exp((t - tm) / width))
    End Function

    Function NewFolder() As String
        Return Path.Combine(Path.GetTempPath(), "mc-" & Guid.NewGuid.ToString("N"))
    End Function

    ''' <summary>
    ''' The main window as the program starts it: made, then loaded (Load gives the 96 sets their
    ''' defaults); the zone notice that Load shows is answered OK.
    ''' </summary>
    Function NewMain() As Melting_Curve
        Dim frm As New Melting_Curve
        Answering(Sub() Invoke(frm, "OnLoad", EventArgs.Empty), "OK")
        Return frm
    End Function

    ''' <summary>The main window with the synthetic run opened, past the file dialog.</summary>
    Function LoadedMain(Optional ByVal dir As String = Nothing) As Melting_Curve
        Dim frm As Melting_Curve = NewMain()
        SetField(frm, "DataFileName", WriteRun(If(dir, NewFolder())))
        Invoke(frm, "MRun", True)
        Return frm
    End Function

    ''' <summary>A .pla line as PlateSetUpSave writes it, for set index i.</summary>
    Function PlaLine(ByVal i As Integer, ByVal wells As String, ByVal colour As Color, ByVal cutoff As Single, _
                     Optional ByVal blank As String = ":", Optional ByVal controls As String = ":") As String
        Return String.Join(vbTab, i, "Set " & (i + 1), wells, blank, controls, colour.ToArgb, 0.07, 10, cutoff, 5.7, _
            "True:True:True:True:True:True:False:False:False:False:False:False", 2.5, 2.5) & vbCrLf
    End Function

    ''' <summary>
    ''' Opens plate text as File > Plate files > Open does past its file dialog: parsed, then shown
    ''' in the plate setup (answered OK), and the data analysed again (answered Yes).
    ''' </summary>
    Sub OpenPlate(ByVal frm As Melting_Curve, ByVal text As String)
        Invoke(frm, "PlateSetUpOpen", text)
        Answering(Sub() Invoke(frm, "GET_SET_Sets", False), "OK", "Yes")
    End Sub

    ''' <summary>A private field, or the property that stands for a WithEvents field.</summary>
    Function GetField(ByVal obj As Object, ByVal name As String) As Object
        Dim f As FieldInfo = obj.GetType.GetField(name, Members)
        If f Is Nothing Then Return obj.GetType.GetProperty(name, Members).GetValue(obj)
        Return f.GetValue(obj)
    End Function

    Sub SetField(ByVal obj As Object, ByVal name As String, ByVal value As Object)
        obj.GetType.GetField(name, Members).SetValue(obj, value)
    End Sub

    ''' <summary>Calls the method of that name, private or inherited, whose parameters take the arguments.</summary>
    Function Invoke(ByVal obj As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        For Each m As MethodInfo In obj.GetType.GetMethods(Members)
            If m.Name <> name Then Continue For
            Dim ps() As ParameterInfo = m.GetParameters
            If ps.Length <> args.Length Then Continue For
            Dim fits As Boolean = True
            For i As Integer = 0 To ps.Length - 1
                If args(i) IsNot Nothing AndAlso Not ps(i).ParameterType.IsInstanceOfType(args(i)) Then fits = False
            Next
            If fits Then Return m.Invoke(obj, args)
        Next
        Throw New MissingMethodException(obj.GetType.Name, name)
    End Function

    ''' <summary>A 994 x 633 bitmap and its Graphics, as the views draw on.</summary>
    Function Canvas(ByRef g As Graphics) As Bitmap
        Dim btm As New Bitmap(994, 633, Imaging.PixelFormat.Format32bppArgb)
        g = Graphics.FromImage(btm)
        Return btm
    End Function

    Function CountColour(ByVal img As Image, ByVal c As Color) As Integer
        Dim btm As New Bitmap(img)
        Dim n As Integer
        For x As Integer = 0 To btm.Width - 1
            For y As Integer = 0 To btm.Height - 1
                If btm.GetPixel(x, y).ToArgb = c.ToArgb Then n += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>Runs job, answering each modal form it opens by clicking the first of the named buttons it has.</summary>
    Sub Answering(ByVal job As Action, ByVal ParamArray buttons() As String)
        Answering(job, Sub(f As Form) Click(f, buttons))
    End Sub

    ''' <summary>
    ''' Runs job while a Windows Forms timer hands each modal form that opens to answer, once. The
    ''' answer runs after the tick, so a modal form that it opens in turn is answered too.
    ''' </summary>
    Sub Answering(ByVal job As Action, ByVal answer As Action(Of Form))
        Dim answered As New List(Of Form)
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Modal And f.Visible And Not answered.Contains(f) Then
                                           answered.Add(f)
                                           f.BeginInvoke(Sub() answer(f))
                                       End If
                                   Next
                               End Sub
            t.Start()
            job()
            t.Stop()
        End Using
    End Sub

    ''' <summary>Clicks the first button of the form, at any depth, whose text is one of names.</summary>
    Function Click(ByVal parent As Control, ByVal ParamArray names() As String) As Boolean
        For Each name As String In names
            Dim b As Button = Find(parent, name)
            If b IsNot Nothing Then
                b.PerformClick()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Answers Mono's file dialog with file: its file-name box is the ComboBox (DropDown style)
    ''' beside the "File name:" label; then its Save or Open button is clicked.
    ''' </summary>
    Sub AnswerFile(ByVal dialog As Form, ByVal file As String)
        FileNameBox(dialog).Text = file
        Click(dialog, "Save", "Open")
    End Sub

    Private Function FileNameBox(ByVal parent As Control) As ComboBox
        For Each c As Control In parent.Controls
            If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then Return CType(c, ComboBox)
            Dim inner As ComboBox = FileNameBox(c)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Private Function Find(ByVal parent As Control, ByVal name As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = name Then Return CType(c, Button)
            Dim inner As Button = Find(c, name)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

End Module

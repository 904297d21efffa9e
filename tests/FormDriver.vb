Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports Xunit

''' <summary>
''' Drives the program's forms in tests: answers message boxes and modal dialogs as they open
''' (a timer runs inside their modal loops) and records the message texts shown.
''' </summary>
Public Class FormDriver
    Implements IDisposable

    Private ReadOnly m_Timer As New Timer With {.Interval = 50}
    Private ReadOnly m_Handlers As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly m_Handled As New HashSet(Of Form)
    Private m_Failure As Exception

    ''' <summary>Texts of the message boxes shown, in order.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>The answer given to every message box (Yes/OK by default).</summary>
    Public Property Answer As DialogResult = DialogResult.Yes

    Public Sub New()
        Context.Login()
        AddHandler m_Timer.Tick, AddressOf OnTick
        m_Timer.Start()
    End Sub

    ''' <summary>Runs <paramref name="handle"/> on the next modal dialog of type T that opens.</summary>
    Public Sub OnDialog(Of T As Form)(ByVal handle As Action(Of T))
        m_Handlers.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T),
            Sub(f)
                Try
                    handle(CType(f, T))
                Catch ex As Exception
                    m_Failure = ex
                    f.Close()
                End Try
            End Sub))
    End Sub

    Private Sub OnTick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If m_Handled.Contains(f) OrElse Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                m_Handled.Add(f)
                Dim buttons = f.GetType().GetField("msgbox_buttons", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f).ToString()
                Messages.Add(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f).ToString())
                f.DialogResult = If(buttons.Contains("Yes") OrElse Answer <> DialogResult.Yes, Answer, DialogResult.OK)
                f.Close()
                Return
            End If
            Dim i As Integer = m_Handlers.FindIndex(Function(h) h.Key.IsInstanceOfType(f))
            If i >= 0 Then
                Dim handle = m_Handlers(i).Value
                m_Handled.Add(f)
                m_Handlers.RemoveAt(i)
                f.BeginInvoke(handle, f)
                Return
            End If
        Next
    End Sub

    ''' <summary>Shows the form (its Load runs Initialize and InitializeForm) and lets it settle.</summary>
    Public Shared Function Open(Of T As Form)(ByVal form As T) As T
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Calls a non-public member of the form, such as a button handler.</summary>
    Public Shared Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Dim method = target.GetType().GetMethods(flags).First(Function(m) m.Name = name AndAlso m.GetParameters().Length = args.Length)
        Return method.Invoke(target, args)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Stop()
        m_Timer.Dispose()
        ' the fonts of closed forms are deleted now, while nothing draws: libgdiplus can corrupt its heap when the
        ' finalizer thread deletes a font during a drawing
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If m_Failure IsNot Nothing Then Throw New Exception("dialog handler failed", m_Failure)
    End Sub

End Class

''' <summary>The seeded login and database helpers for tests.</summary>
Public Module Context

    ''' <summary>Loads the settings and puts the seeded member, PC, group and user back in the login.</summary>
    Public Sub Login(Optional ByVal pc As String = "01", Optional ByVal user As String = "1")
        Assert.True(SystemContext.Initialize())
        SystemContext.ComPcID = pc
        SystemContext.LoginUserID = user
        SystemContext.LoginGroupID = If(user = "", "", "1")
    End Sub

    ''' <summary>Runs SQL against the database stand-in; returns the first column of the first row, if any.</summary>
    Public Function Sql(ByVal text As String, ParamArray nameValues() As Object) As Object
        Using query = Byd.Connection.DataAccess.GetInstance().CreatePreparedQuery(text)
            For i As Integer = 0 To nameValues.Length - 2 Step 2
                query.SetString(CStr(nameValues(i)), If(nameValues(i + 1) Is Nothing, Nothing, nameValues(i + 1).ToString()))
            Next
            If text.TrimStart().StartsWith("select", StringComparison.OrdinalIgnoreCase) Then Return query.ExecuteScalar()
            Return query.ExecuteNoQuery()
        End Using
    End Function

End Module

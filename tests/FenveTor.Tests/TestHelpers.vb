Imports FenveTor.InnoCielo.Meridian.Extensions
Imports FenveTor.InnoCielo.Meridian.Scripting

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Vault files, the host's window on the page, and a user answering modal windows.</summary>
Public Module TestHelpers

    Public Function NewVault() As VaultFileExtensionHost
        Dim file As String = IO.Path.GetTempFileName()
        Return New VaultFileExtensionHost(file)
    End Function

    Public Function Rows(ByVal host As IBCExtensionHost, ByVal table As String, Optional ByVal columns As Object = Nothing) As Object(,)
        Return host.ScriptObjects.Vault.Table(table).GetValues(Nothing, Nothing, columns)
    End Function

    ''' <summary>Writes a share row as the page does, then this vault's share name.</summary>
    Public Sub AddShare(ByVal host As IBCExtensionHost, ByVal name As String, Optional ByVal type As tableGCFShares.GcfShareType = tableGCFShares.GcfShareType.Meridian,
                        Optional ByVal url As String = "http://localhost/", Optional ByVal thisVault As Boolean = False)
        Dim entry As New VaultListEntry With {.ShareName = name, .url = url, .VaultName = name & "Vault", .TransferAddress = "", .TransferComponent = "HTTP",
                                              .UserName = name & "User", .UserPassword = name & "Pw", .shareType = type}
        Dim fields As Object = Nothing, values As Object = Nothing
        entry.GetDataNew(fields, values)
        host.ScriptObjects.Vault.Table("GCFShares").AddValues(fields, values)
        If thisVault Then host.ScriptObjects.Vault.Table("ThisVaultShareName").AddValues("Name", name)
    End Sub

    ''' <summary>A control of a form or page by its name.</summary>
    Public Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>The text of a message box (Mono's message box keeps it in msgbox_text).</summary>
    Public Function MessageText(ByVal box As Form) As String
        Dim field = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field Is Nothing, box.Text, CStr(field.GetValue(box)))
    End Function

    ''' <summary>An answer that records a message box's text and presses its button.</summary>
    Public Function Press(ByVal buttonText As String, Optional ByVal texts As List(Of String) = Nothing) As Action(Of Form)
        Return Sub(box)
                   If texts IsNot Nothing Then texts.Add(MessageText(box))
                   box.Controls.OfType(Of Button)().First(Function(b) b.Text = buttonText).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Runs action while a user answers each modal window that opens, in order, with the next
    ''' answer; a window with no answer left, or left open by its answer, is cancelled and fails the test.
    ''' </summary>
    Public Sub WithModals(ByVal action As Action, ByVal ParamArray answers As Action(Of Form)())
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim answered As New HashSet(Of Form)
        Dim unexpected As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each window As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If window.Modal AndAlso window.Visible AndAlso answered.Add(window) Then
                        Dim answer As Action(Of Form) = If(pending.Count > 0, pending.Dequeue(), Sub(w) unexpected.Add(w.Text & ": " & MessageText(w)))
                        window.BeginInvoke(Sub()
                                               Try
                                                   answer(window)
                                               Catch ex As Exception
                                                   unexpected.Add(window.Text & ": " & MessageText(window) & ": " & ex.ToString())
                                               End Try
                                               If window.Visible Then window.DialogResult = DialogResult.Cancel
                                           End Sub)
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Assert.True(unexpected.Count = 0, String.Join(vbLf, unexpected))
        Assert.Empty(pending)
    End Sub

    ''' <summary>The host program's window on the vault, shown; Shown's message boxes get answers.</summary>
    Public Function ShowPage(ByVal host As IBCExtensionHost, ByVal ParamArray answers As Action(Of Form)()) As Form
        Dim window As Form = MeridianHost.CreateWindow(New GCFConfigurationExtension().Extension, host)
        WithModals(Sub() window.Show(), answers)
        Return window
    End Function

    Public Function PageOf(ByVal window As Form) As GCFConfigurationPage
        Return Find(Of GCFConfigurationPage)(window, "GCFConfigurationPage")
    End Function

    ''' <summary>Presses a button of the host's window or of the page.</summary>
    Public Sub Click(ByVal window As Form, ByVal name As String, ByVal ParamArray answers As Action(Of Form)())
        Dim button As Button = Buttons(window).First(Function(b) b.Name = name OrElse b.Text = name)
        Assert.True(button.Enabled, name & " is disabled")
        WithModals(Sub() button.PerformClick(), answers)
    End Sub

    Private Function Buttons(ByVal parent As Control) As IEnumerable(Of Button)
        Return parent.Controls.OfType(Of Button)().Concat(parent.Controls.Cast(Of Control)().SelectMany(AddressOf Buttons))
    End Function

    ''' <summary>A vault whose GCF tables the page has created.</summary>
    Public Function VaultWithTables() As VaultFileExtensionHost
        Dim host As VaultFileExtensionHost = NewVault()
        Using window As Form = ShowPage(host, Press("OK"))
            Click(window, "btnCreateRequiredTables", Press("OK"))
        End Using
        Return host
    End Function

    ''' <summary>Fills the share details dialog: each pair is a control's name and its text or check.</summary>
    Public Sub Fill(ByVal dialog As Form, ByVal ParamArray values As Object())
        For i As Integer = 0 To values.Length - 1 Step 2
            Dim control As Control = Find(Of Control)(dialog, CStr(values(i)))
            If TypeOf control Is ButtonBase AndAlso Not TypeOf control Is Button Then
                CallByName(control, "Checked", CallType.Let, values(i + 1))
            Else
                control.Text = CStr(values(i + 1))
            End If
        Next
    End Sub

    ''' <summary>An answer that fills a dialog and presses its OK button.</summary>
    Public Function FillAndOk(ByVal ParamArray values As Object()) As Action(Of Form)
        Return Sub(dialog)
                   Fill(dialog, values)
                   Find(Of Button)(dialog, "OK_Button").PerformClick()
               End Sub
    End Function

End Module

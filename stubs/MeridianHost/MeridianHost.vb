' Stand-in for the document-management host program: it loads the GCF configuration extension,
' registers it and shows its pages, and does nothing else of the host's.
Imports FenveTor.InnoCielo.Meridian.Design
Imports FenveTor.InnoCielo.Meridian.Extensions

Public Module MeridianHost

    Public Sub Main(ByVal args As String())
        Dim vaultFile As String = If(args.Length > 0, args(0), "vault.db")
        Dim host As New VaultFileExtensionHost(vaultFile)

        Dim sink As New GCFConfigurationExtension()
        Dim environment As New BCEnvironment()
        sink.Extension.Register(environment, sink.Extension.DisplayName)
        For Each kind As ObjectKind In environment.ClassExtensions.Keys
            Console.WriteLine("Registered " & String.Join(", ", environment.ClassExtensions(kind)) & " for " & kind.ToString())
        Next

        Application.Run(CreateWindow(sink.Extension, host))
    End Sub

    ''' <summary>The composer's pages in one window, read-only until Edit, saved by Apply.</summary>
    Public Function CreateWindow(ByVal extension As BCExtension, ByVal host As IBCExtensionHost) As Form
        Dim window As New Form With {.Text = extension.DisplayName & " - " & "Meridian host", .ClientSize = New Size(600, 480)}
        Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
        Dim pages As List(Of BCExtensionPageControl) = extension.Pages
        For Each page As BCExtensionPageControl In pages
            page.ExtensionHost = host
            page.ReadOnly = True
            page.Dock = DockStyle.Fill
            Dim tab As New TabPage(page.Caption)
            tab.Controls.Add(page)
            tabs.TabPages.Add(tab)
        Next

        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        Dim closeButton As New Button With {.Text = "Close"}
        Dim applyButton As New Button With {.Text = "Apply"}
        Dim editButton As New Button With {.Text = "Edit"}
        buttons.Controls.AddRange({closeButton, applyButton, editButton})
        AddHandler closeButton.Click, Sub() window.Close()
        AddHandler editButton.Click, Sub() pages.ForEach(Sub(p) p.ReadOnly = False)
        AddHandler applyButton.Click,
            Sub()
                If pages.TrueForAll(Function(p) p.ValidateData()) Then pages.ForEach(Sub(p) p.ReadOnly = True)
            End Sub
        AddHandler window.Shown, Sub() pages.ForEach(Sub(p) p.RaiseShown())

        window.Controls.Add(tabs)
        window.Controls.Add(buttons)
        Return window
    End Function

End Module

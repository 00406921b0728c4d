''' <summary>
''' Startup test: shows the main window, checks its title, then clicks every menu item and checks
''' the type of the modal screen that the click opens.
''' </summary>
Public Class ArranqueTests

    <Fact>
    Public Sub OMenuAbreCadaEcra()
        Using oMain As New FrmMain
            oMain.Show()
            Assert.Equal("Seguros", oMain.Text)
            Dim colEcras As New Dictionary(Of ToolStripMenuItem, Type) From {
                {oMain.MnuProcessar, GetType(FrmProcessar)}, {oMain.MnuImportar, GetType(FrmImportar)},
                {oMain.MnuAnular, GetType(FrmAnular)}, {oMain.MnuMovimentos, GetType(FrmMovimentos)},
                {oMain.MnuMovimentos037, GetType(FrmMovimentos_037)}}
            For Each oItem In colEcras.Keys
                Dim oAberto As Form = Nothing
                ' PerformClick does not return until the modal screen closes, so this timer, which
                ' still ticks inside ShowDialog's message loop, records the modal form and closes
                ' it; if no modal form opens, oAberto stays Nothing and IsType fails.
                Using oRelogio As New Timer With {.Interval = 50}
                    AddHandler oRelogio.Tick,
                        Sub()
                            oAberto = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                            If oAberto IsNot Nothing Then oAberto.Close()
                        End Sub
                    oRelogio.Start()
                    oItem.PerformClick()
                End Using
                Assert.IsType(colEcras(oItem), oAberto)
            Next
        End Using
    End Sub

End Class

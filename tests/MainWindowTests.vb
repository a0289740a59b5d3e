Imports System.Windows.Forms
Imports Xunit

Public Class MainWindowTests

    <Fact>
    Public Sub StartShowsMenuBarTimerAndFullSeries()
        Dim form = FreshMainForm()
        Run(Sub()
                Assert.Equal({"&USB Port", "&Open Log File", "&Command", "&Help", "&Finish"}, form.Menu.MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))
                Assert.Equal({"&Information", "&About"}, form.Menu.MenuItems(3).MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))
                Assert.True(form.Timer1.Enabled)
                Assert.All({form.PmodeSeries, form.SmodeSeries, form.ModeDifferenceSeries, form.HeaterSeries}, Sub(s) Assert.Equal(1024, s.Points.Count))
                Assert.Equal({form.PmodeSeries, form.SmodeSeries}, form.Chart1.Series)
                Assert.Equal(1, form.MFLoaded)
            End Sub)
    End Sub

End Class

Imports System.Globalization
Imports System.Reflection
Imports System.Threading

' The texts of every caption and message: getRMValue picks the table by the thread's culture.
Public Class ResourceTextTests

    Private Function Texts(culture As String) As Dictionary(Of String, String)
        ' The keys are the names of the static non-public String properties of both resource
        ' classes, merged and de-duplicated, so a key that exists in only one table is still
        ' looked up.
        Dim keys = GetType(Global.AD60_App_2017.My.Resources.Resource_de).GetProperties(BindingFlags.Static Or BindingFlags.NonPublic) _
            .Concat(GetType(Global.AD60_App_2017.My.Resources.Resource_en).GetProperties(BindingFlags.Static Or BindingFlags.NonPublic)) _
            .Where(Function(p) p.PropertyType Is GetType(String)).Select(Function(p) p.Name).Distinct()
        Dim saved = Thread.CurrentThread.CurrentCulture
        Dim result As New Dictionary(Of String, String)
        Try
            ' rm is cleared before the culture switch and again in Finally, so each call of Texts
            ' starts and ends with rm empty.
            ModulePublic.rm = Nothing
            Thread.CurrentThread.CurrentCulture = New CultureInfo(culture)
            For Each k In keys
                ' Every key is read through getRMValue under the culture set just above.
                result(k) = CStr(getRMValue(k))
            Next
        Finally
            ModulePublic.rm = Nothing
            Thread.CurrentThread.CurrentCulture = saved
        End Try
        Return result
    End Function

    <Fact>
    Public Sub GetRMValue_EveryKeyHasTheTextOfTheCulture()
        Dim de = Texts("de-DE"), en = Texts("en-US"), cs = Texts("cs-CZ")
        ' The English set must hold exactly 73 keys.
        Assert.Equal(73, en.Count)
        For Each t In {de, en, cs}
            ' No key may come back null or empty in any of the three cultures.
            Assert.Empty(t.Where(Function(kv) String.IsNullOrEmpty(kv.Value)).Select(Function(kv) kv.Key))
        Next
        ' Only "auto" reads the same in German, Czech and English.
        Assert.Equal({"String19"}, en.Keys.Where(Function(k) de(k) = en(k)))
        Assert.Equal({"String19"}, en.Keys.Where(Function(k) cs(k) = en(k)))
        Assert.Equal("Kapazität", de("UcDisplayPanel1"))
        Assert.Equal("Vnitřní odpor", cs("UcDisplayPanel5"))
    End Sub
End Class

Imports Rechtschreibung

' The rules that the jobs rest on: the device's generation, and the keys that SendKeysEx types.
Public Class Rules
    Implements IDisposable

    ''' <summary>
    ''' Disposes every open form and removes COREDLL_CE_VERSION, since this class keeps no earlier
    ''' value of it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form In Application.OpenForms.Cast(Of Form).ToList()
            form.Dispose()
        Next
        Environment.SetEnvironmentVariable("COREDLL_CE_VERSION", Nothing)
    End Sub

    <Fact>
    Sub VersionOS_GivesTheGenerationOfTheCEVersion()
        ' 4.21 gives 2003, 5.1 gives 2005 and 5.2 gives 2006.
        For Each pair In {({"4.21", 2003}), ({"5.1", 2005}), ({"5.2", 2006})}
            Environment.SetEnvironmentVariable("COREDLL_CE_VERSION", pair(0))
            Assert.Equal(pair(1), cerun402.VersionOS())
        Next
    End Sub

    <Fact>
    Sub SendKeysEx_TypesBracedKeysModifiersCapitalsAndPunctuation()
        Dim form As New Form1
        form.Show()
        PointAt(form.TextBox1)
        ' {BS} removes the b before it. Each expected text ends in a space that the typing adds.
        For Each pair In {({"ab{BS}c", "ac "}), ({"+x{F2}Y", "xY "}), ({"Ä-b,c.", "Ä-b,c. "})}
            keyboard.SendKeysEx(pair(0), form.TextBox1)
            Pump(Function() form.TextBox1.Text = pair(1))
            Assert.Equal(pair(1), form.TextBox1.Text)
        Next
    End Sub

    <Fact>
    Sub GetKeyCodeFromAscii_KeepsOnlyTheVirtualKey()
        ' With 0 as the second value, the result is just &H41, the key code of A.
        Assert.Equal(&H41, keyboard.GetKeyCodeFromAscii(Asc("A"), 0))
    End Sub
End Class

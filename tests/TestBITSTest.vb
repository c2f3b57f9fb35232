''' <summary>
''' Runs TestBITS.Main on two stub jobs and checks its output: a reaches 1500 after two 1024-byte
''' steps, while b, already 9/9, prints once.
''' </summary>
<TestClass>
Public Class TestBITSTest
    <TestMethod, Timeout(9000)>
    Public Sub PrintsEachPassUntilAllComplete()
        Environment.SetEnvironmentVariable("BITS_JOBS", "a,0,1500,ann;b,9,9,bob")
        Dim output As New IO.StringWriter
        Console.SetOut(output)
        Console.SetIn(IO.TextReader.Null)
        TestBITS.Main()
        Assert.AreEqual("a 1024/1500 (ann)
b 9/9 (bob)
a 1500/1500 (ann)
", output.ToString())
    End Sub
End Class

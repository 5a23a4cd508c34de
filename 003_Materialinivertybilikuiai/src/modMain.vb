''' <summary>
''' Holds a shared connection string and a helper that turns certain Western European letters into
''' Lithuanian ones and strips parentheses.
''' </summary>
Module modMain
    Public cnConnection1 As String

    Function charc(ByVal s As String) As String
        ' No target letter is also a source letter, so the replacement order never changes the
        ' result.
        s = s.Replace("Ð", "Š")
        s = s.Replace("ð", "š")
        s = s.Replace("È", "Č")
        s = s.Replace("è", "č")
        s = s.Replace("Ë", "Ė")
        s = s.Replace("ë", "ė")
        s = s.Replace("Û", "Ū")
        s = s.Replace("û", "ū")
        s = s.Replace("Æ", "Ę")
        s = s.Replace("æ", "ę")
        s = s.Replace("Þ", "Ž")
        s = s.Replace("þ", "ž")
        s = s.Replace("Ø", "Ų")
        s = s.Replace("ø", "ų")
        s = s.Replace("Á", "Į")
        s = s.Replace("á", "į")
        s = s.Replace("À", "Ą")
        s = s.Replace("à", "ą")
        ' Parentheses are removed, not replaced, so "(Šis)" becomes "Šis".
        s = s.Replace("(", "")
        s = s.Replace(")", "")
        Return s
    End Function
End Module

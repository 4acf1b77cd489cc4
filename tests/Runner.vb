Imports System.Reflection

''' <summary>Marks a test: a public Sub of a test class, run in the order it is written.</summary>
<AttributeUsage(AttributeTargets.Method)>
Public Class FactAttribute
    Inherits Attribute
End Class

''' <summary>Runs the test classes in order against the started site and prints the tally.</summary>
Public Module Runner

    ''' <summary>
    ''' Classes run one after another in this array order, and each gets a single instance shared by
    ''' all of its tests.
    ''' </summary>
    Private ReadOnly TestClasses() As Type = {GetType(InstallTests), GetType(PublicPageTests), GetType(AccountTests), GetType(AdminTests), GetType(GalleryTests), GetType(DesignTimeTests)}

    Public Function Main() As Integer
        Dim passed As Integer = 0, failed As Integer = 0
        For Each testClass As Type In TestClasses
            Dim instance As Object = Activator.CreateInstance(testClass)
            ' Metadata tokens rise in the order methods are declared, so sorting on them runs the
            ' tests top to bottom; GetMethods also returns inherited public methods, so a marked
            ' one from a base class would run too.
            For Each method As MethodInfo In testClass.GetMethods().Where(Function(m) m.GetCustomAttributes(GetType(FactAttribute), False).Length > 0).OrderBy(Function(m) m.MetadataToken)
                Try
                    method.Invoke(instance, Nothing)
                    passed += 1
                    Console.WriteLine("PASS " & testClass.Name & "." & method.Name)
                Catch ex As TargetInvocationException
                    failed += 1
                    Console.WriteLine("FAIL " & testClass.Name & "." & method.Name & ": " & ex.InnerException.Message)
                End Try
            Next
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        ' The exit code is 0 only when no test failed.
        Return If(failed = 0, 0, 1)
    End Function

End Module

Public Module Check

    Public Sub IsTrue(ByVal condition As Boolean, ByVal message As String)
        If Not condition Then Throw New Exception(message)
    End Sub

    ''' <summary>
    ''' A Nothing text counts as a failure here.
    ''' </summary>
    Public Sub Contains(ByVal expected As String, ByVal text As String)
        If text Is Nothing OrElse Not text.Contains(expected) Then Throw New Exception("expected to find """ & expected & """ in: " & Excerpt(text))
    End Sub

    ''' <summary>
    ''' A Nothing text passes, because it cannot contain anything.
    ''' </summary>
    Public Sub Lacks(ByVal unexpected As String, ByVal text As String)
        If text IsNot Nothing AndAlso text.Contains(unexpected) Then Throw New Exception("did not expect """ & unexpected & """ in: " & Excerpt(text))
    End Sub

    Private Function Excerpt(ByVal text As String) As String
        If text Is Nothing Then Return "(nothing)"
        ' Whole style and script blocks are removed with their contents first; other tags then
        ' turn into spaces and whitespace runs collapse to one, so a failure shows readable page
        ' text cut to 600 characters.
        text = Regex.Replace(text, "<(style|script)[^>]*>.*?</\1>", "", RegexOptions.Singleline)
        text = Regex.Replace(Regex.Replace(text, "<[^>]*>", " "), "\s+", " ")
        Return If(text.Length > 600, text.Substring(0, 600) & "...", text)
    End Function

End Module

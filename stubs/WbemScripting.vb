' Stand-in for the WMI scripting library (WbemScripting), which can't be had here. Each computer
' is a text file <computer>.txt in the folder that the environment variable WBEM_HOSTS names: a
' line [Win32_SomeClass] starts one instance of that class, and the Property=Value lines under it
' set its properties as text.
Imports System.IO

Namespace WbemScripting

    ''' <summary>One computer's WMI service, read from its file.</summary>
    Public Class SWbemServices
        Private ReadOnly Instances As New List(Of KeyValuePair(Of String, SWbemObject))

        Friend Sub New(ByVal FileName As String)
            Dim Current As SWbemObject = Nothing
            For Each Line As String In File.ReadAllLines(FileName)
                Line = Line.Trim
                If Line.StartsWith("[") AndAlso Line.EndsWith("]") Then
                    Current = New SWbemObject
                    Instances.Add(New KeyValuePair(Of String, SWbemObject)(Line.Substring(1, Line.Length - 2).Trim, Current))
                ElseIf Current IsNot Nothing AndAlso Line.Contains("=") Then
                    Dim Split As Integer = Line.IndexOf("="c)
                    Current.Properties_.Add(Line.Substring(0, Split).Trim, Line.Substring(Split + 1))
                End If
            Next
        End Sub

        ''' <summary>The computer's instances of the class, in file order.</summary>
        Public Function InstancesOf(ByVal strClass As String) As SWbemObjectSet
            Return New SWbemObjectSet(From Instance In Instances
                                      Where String.Equals(Instance.Key, strClass, StringComparison.OrdinalIgnoreCase)
                                      Select Instance.Value)
        End Function
    End Class

    Public Class SWbemObjectSet
        Implements IEnumerable

        Private ReadOnly Objects As List(Of SWbemObject)

        Friend Sub New(ByVal Objects As IEnumerable(Of SWbemObject))
            Me.Objects = Objects.ToList
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Objects.GetEnumerator
        End Function
    End Class

    Public Class SWbemObject
        Public ReadOnly Property Properties_ As New SWbemPropertySet
    End Class

    Public Class SWbemPropertySet
        Private ReadOnly Properties As New Dictionary(Of String, SWbemProperty)(StringComparer.OrdinalIgnoreCase)

        Friend Sub Add(ByVal Name As String, ByVal Value As String)
            Properties(Name) = New SWbemProperty With {.Value = Value}
        End Sub

        ''' <summary>The property of that name; one that the instance lacks throws, as WMI does.</summary>
        Default Public ReadOnly Property Item(ByVal strName As String) As SWbemProperty
            Get
                If Not Properties.ContainsKey(strName) Then Throw New ArgumentException("Not found: " & strName, NameOf(strName))
                Return Properties(strName)
            End Get
        End Property
    End Class

    Public Class SWbemProperty
        Public Property Value As Object
    End Class

End Namespace

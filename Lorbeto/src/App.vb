' Application facts (title, program folder, computer name): clsApp, reachable as Lorbeto.App.
Namespace Lorbeto

    ''' <summary>
    ''' Every property is Shared and is worked out again on each read; nothing is cached.
    ''' </summary>
    Public Class clsApp

        Private Shared ReadOnly Property EntryAssembly As Reflection.Assembly
            Get
                Dim a As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
                ' GetEntryAssembly can return Nothing when the process was not started from a
                ' managed executable, so the calling assembly is used instead.
                If a Is Nothing Then a = Reflection.Assembly.GetCallingAssembly()
                Return a
            End Get
        End Property

        ''' <summary>The program's title: its AssemblyTitle, else its assembly name.</summary>
        Public Shared ReadOnly Property Title As String
            Get
                Dim a As Reflection.Assembly = EntryAssembly
                Dim t As Reflection.AssemblyTitleAttribute = CType(Attribute.GetCustomAttribute(a, GetType(Reflection.AssemblyTitleAttribute)), Reflection.AssemblyTitleAttribute)
                ' A missing or blank title falls back to the assembly name, so a title of "  "
                ' gives the assembly name.
                If t IsNot Nothing AndAlso t.Title.Trim <> "" Then Return t.Title.Trim
                Return a.GetName().Name
            End Get
        End Property

        ''' <summary>The folder the program runs from, without a trailing separator.</summary>
        Public Shared ReadOnly Property Path As String
            Get
                Dim loc As String = EntryAssembly.Location
                ' Location is "" for an assembly loaded without a file. BaseDirectory ends with a
                ' separator, and trimming it makes this branch return the same form as
                ' GetDirectoryName.
                If loc = "" Then Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
                Return IO.Path.GetDirectoryName(loc)
            End Get
        End Property

        Public Shared ReadOnly Property ComputerName As String
            Get
                Return Environment.MachineName
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The class cannot be inherited, and its Shared members can be reached as App.Title, App.Path
    ''' and so on.
    ''' </summary>
    Public NotInheritable Class App
        Inherits clsApp
    End Class

End Namespace

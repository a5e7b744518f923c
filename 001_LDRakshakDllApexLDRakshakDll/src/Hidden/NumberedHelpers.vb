' STAND-IN. The code hides its own strings, numbers and calls behind helper classes that are not
' part of the source (the numbered holders SharedHolderNN, SingletonNN and SharedNN). Each class here only has the members its call sites use, and every
' member throws NotSupportedException: the hidden table is not part of the source. Nothing is
' decoded and no text stands in its place.

Namespace Global.Support

    ''' <summary>
    ''' Groups Friend, NotInheritable classes whose members are all Public Shared functions that
    ''' take any number of Object arguments and return Object, so callers reach them by class name
    ''' without creating an instance. No member ever returns a value: each body throws whatever
    ''' HiddenTable.NotInSource builds from a "Class.Member" string naming that member, so any call
    ''' ends in an exception that identifies its target. The classes keep no fields, share no state
    ''' and need no call order. Their only common thread is the message pattern and the
    ''' Global.Support namespace.
    ''' </summary>
    Friend NotInheritable Class SharedHolder102
        ''' <summary>
        ''' A private constructor stops code outside the class from writing New SharedHolder102, and
        ''' NotInheritable forbids derived classes, so no instance can ever exist and only the
        ''' Shared functions are reachable.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' ParamArray accepts zero, one or many arguments of any type; with none, args is an empty
        ''' array. The arguments are never read, so every call, whatever it passes, reaches the same
        ''' Throw.
        ''' </summary>
        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            ' VB's Throw needs an Exception, so NotInSource must hand one back; the literal
            ' "SharedHolder102.Invoke" is all that tells this failure apart from the others, so it
            ' has to change whenever the class or member is renamed.
            Throw HiddenTable.NotInSource("SharedHolder102.Invoke")
        End Function

        ''' <summary>
        ''' This exact name is declared in eight classes here (SharedHolder102, SharedHolder139,
        ''' Singleton60, Singleton40, SharedHolder08, Singleton07, SharedHolder81, SharedHolder53);
        ''' each is a separate member, told apart only by its class qualifier and message text.
        ''' </summary>
        Public Shared Function [c0b0dcec2dffaf4ca19663fe17f4ff89c](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder102.c0b0dcec2dffaf4ca19663fe17f4ff89c")
        End Function

        ''' <summary>
        ''' The declared Object result is never produced, because control always leaves by the
        ''' exception; a caller that assigns the result never sees an assignment happen.
        ''' </summary>
        Public Shared Function [Concat](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder102.Concat")
        End Function
    End Class

    ''' <summary>
    ''' Repeats the Invoke and c0b0dcec2dffaf4ca19663fe17f4ff89c pair of SharedHolder102 but without
    ''' Concat; the bodies are identical apart from the class name inside the message string.
    ''' </summary>
    Friend NotInheritable Class SharedHolder139
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder139.Invoke")
        End Function

        Public Shared Function [c0b0dcec2dffaf4ca19663fe17f4ff89c](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder139.c0b0dcec2dffaf4ca19663fe17f4ff89c")
        End Function
    End Class

    ''' <summary>
    ''' Only Shared members and a private constructor, with no field at all, so there is no single
    ''' instance to hold or hand out.
    ''' </summary>
    Friend NotInheritable Class Singleton60
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton60.Invoke")
        End Function

        Public Shared Function [c0b0dcec2dffaf4ca19663fe17f4ff89c](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton60.c0b0dcec2dffaf4ca19663fe17f4ff89c")
        End Function
    End Class

    ''' <summary>
    ''' Friend limits this class, like the others, to the assembly that declares it; its one member
    ''' is Execute.
    ''' </summary>
    Friend NotInheritable Class SharedHolder02
        Private Sub New()
        End Sub

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder02.Execute")
        End Function
    End Class

    ''' <summary>
    ''' Has four members; declaration order has no effect, since every member stands alone and
    ''' throws on its first statement.
    ''' </summary>
    Friend NotInheritable Class SharedHolder54
        Private Sub New()
        End Sub

        Public Shared Function [Slice](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder54.Slice")
        End Function

        ''' <summary>
        ''' The brackets let the keyword Call serve as a member name in the declaration; the same
        ''' escaped name appears in SharedHolder83, SharedHolder71, SharedHolder58 and
        ''' SharedHolder61.
        ''' </summary>
        Public Shared Function [Call](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder54.Call")
        End Function

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder54.Execute")
        End Function

        ''' <summary>
        ''' Like every member here, GetItem ignores its arguments, so an index or key passed in has
        ''' no effect on what is thrown.
        ''' </summary>
        Public Shared Function [GetItem](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder54.GetItem")
        End Function
    End Class

    ''' <summary>
    ''' CopyTable is also declared on Shared29; the two are unrelated members whose only difference
    ''' is the class named in the message.
    ''' </summary>
    Friend NotInheritable Class SharedHolder01
        Private Sub New()
        End Sub

        Public Shared Function [CopyTable](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder01.CopyTable")
        End Function
    End Class

    Friend NotInheritable Class Singleton03
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton03.Invoke")
        End Function
    End Class

    ''' <summary>
    ''' Three members, the last of them Decode; each throws before touching args.
    ''' </summary>
    Friend NotInheritable Class Singleton40
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton40.Invoke")
        End Function

        Public Shared Function [c0b0dcec2dffaf4ca19663fe17f4ff89c](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton40.c0b0dcec2dffaf4ca19663fe17f4ff89c")
        End Function

        ''' <summary>
        ''' Decode decodes nothing: whatever input is given, the only outcome is the exception
        ''' carrying "Singleton40.Decode".
        ''' </summary>
        Public Shared Function [Decode](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton40.Decode")
        End Function
    End Class

    ''' <summary>
    ''' Slice is declared here and on SharedHolder54, SharedHolder41 and Shared20; a caller must
    ''' name the right class, because the message records which one ran.
    ''' </summary>
    Friend NotInheritable Class SharedHolder122
        Private Sub New()
        End Sub

        Public Shared Function [Slice](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder122.Slice")
        End Function
    End Class

    ''' <summary>
    ''' Shared36, Shared40 and Shared42 each expose only Execute, so the three differ solely by
    ''' class name and message text.
    ''' </summary>
    Friend NotInheritable Class Shared36
        Private Sub New()
        End Sub

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Shared36.Execute")
        End Function
    End Class

    Friend NotInheritable Class Shared40
        Private Sub New()
        End Sub

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Shared40.Execute")
        End Function
    End Class

    Friend NotInheritable Class Shared42
        Private Sub New()
        End Sub

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Shared42.Execute")
        End Function
    End Class

    ''' <summary>
    ''' The name c018402cc86b74228e2d0d7e787af5a2e is declared in eight classes here
    ''' (SharedHolder41, Shared04, SharedHolder51, Shared20, Shared46, SharedHolder119,
    ''' SharedHolder35, SharedHolder115), each a separate Shared function.
    ''' </summary>
    Friend NotInheritable Class SharedHolder41
        Private Sub New()
        End Sub

        Public Shared Function [Slice](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder41.Slice")
        End Function

        Public Shared Function [c018402cc86b74228e2d0d7e787af5a2e](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder41.c018402cc86b74228e2d0d7e787af5a2e")
        End Function

        ''' <summary>
        ''' ExecuteQuery runs no query; with any arguments, including none, it throws at once with
        ''' "SharedHolder41.ExecuteQuery".
        ''' </summary>
        Public Shared Function [ExecuteQuery](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder41.ExecuteQuery")
        End Function

        Public Shared Function [GetTable](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder41.GetTable")
        End Function
    End Class

    Friend NotInheritable Class Shared04
        Private Sub New()
        End Sub

        Public Shared Function [c018402cc86b74228e2d0d7e787af5a2e](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Shared04.c018402cc86b74228e2d0d7e787af5a2e")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder135
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder135.Invoke")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder51
        Private Sub New()
        End Sub

        Public Shared Function [c018402cc86b74228e2d0d7e787af5a2e](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder51.c018402cc86b74228e2d0d7e787af5a2e")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder83
        Private Sub New()
        End Sub

        Public Shared Function [Call](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder83.Call")
        End Function

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder83.Execute")
        End Function
    End Class

    ''' <summary>
    ''' With five members (Slice, c018402cc86b74228e2d0d7e787af5a2e, Extract, GetPart, Execute),
    ''' Shared20 declares the most functions of any class here.
    ''' </summary>
    Friend NotInheritable Class Shared20
        Private Sub New()
        End Sub

        Public Shared Function [Slice](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Shared20.Slice")
        End Function

        Public Shared Function [c018402cc86b74228e2d0d7e787af5a2e](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Shared20.c018402cc86b74228e2d0d7e787af5a2e")
        End Function

        Public Shared Function [Extract](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Shared20.Extract")
        End Function

        ''' <summary>
        ''' GetPart and Extract take the same ParamArray shape, so a caller can pass any argument
        ''' list to either without a compile error; the failure comes only at run time.
        ''' </summary>
        Public Shared Function [GetPart](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Shared20.GetPart")
        End Function

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Shared20.Execute")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder75
        Private Sub New()
        End Sub

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder75.Execute")
        End Function
    End Class

    Friend NotInheritable Class Shared46
        Private Sub New()
        End Sub

        Public Shared Function [c018402cc86b74228e2d0d7e787af5a2e](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Shared46.c018402cc86b74228e2d0d7e787af5a2e")
        End Function
    End Class

    ''' <summary>
    ''' Convert is qualified by Singleton55 at each call, so it is a different member from any other
    ''' type's Convert despite sharing the name.
    ''' </summary>
    Friend NotInheritable Class Singleton55
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Whatever value is passed for conversion is ignored; a caller gets the exception, never a
        ''' converted result.
        ''' </summary>
        Public Shared Function [Convert](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton55.Convert")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder08
        Private Sub New()
        End Sub

        Public Shared Function [c0b0dcec2dffaf4ca19663fe17f4ff89c](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder08.c0b0dcec2dffaf4ca19663fe17f4ff89c")
        End Function
    End Class

    Friend NotInheritable Class Singleton17
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton17.Invoke")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder86
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder86.Invoke")
        End Function
    End Class

    Friend NotInheritable Class Singleton07
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton07.Invoke")
        End Function

        Public Shared Function [c0b0dcec2dffaf4ca19663fe17f4ff89c](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton07.c0b0dcec2dffaf4ca19663fe17f4ff89c")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder55
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder55.Invoke")
        End Function
    End Class

    Friend NotInheritable Class Singleton02
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton02.Invoke")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder72
        Private Sub New()
        End Sub

        ''' <summary>
        ''' GetRest and Execute on SharedHolder72 are independent; calling one before the other
        ''' changes nothing, because no state is kept between calls.
        ''' </summary>
        Public Shared Function [GetRest](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder72.GetRest")
        End Function

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder72.Execute")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder12
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder12.Invoke")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder63
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Despite its name, ClearError throws like every other member, so it cannot be used to
        ''' reset anything; this class keeps no state to reset.
        ''' </summary>
        Public Shared Function [ClearError](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder63.ClearError")
        End Function

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder63.Invoke")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder90
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder90.Invoke")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder33
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder33.Invoke")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder97
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder97.Invoke")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder119
        Private Sub New()
        End Sub

        Public Shared Function [c018402cc86b74228e2d0d7e787af5a2e](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder119.c018402cc86b74228e2d0d7e787af5a2e")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder35
        Private Sub New()
        End Sub

        Public Shared Function [c018402cc86b74228e2d0d7e787af5a2e](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder35.c018402cc86b74228e2d0d7e787af5a2e")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder70
        Private Sub New()
        End Sub

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder70.Execute")
        End Function
    End Class

    Friend NotInheritable Class Shared29
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Shared29.CopyTable copies nothing and returns no table; every call raises the exception
        ''' carrying "Shared29.CopyTable".
        ''' </summary>
        Public Shared Function [CopyTable](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Shared29.CopyTable")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder126
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder126.Invoke")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder71
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Call is escaped with brackets here just as in SharedHolder54, because it is a VB
        ''' keyword.
        ''' </summary>
        Public Shared Function [Call](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder71.Call")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder58
        Private Sub New()
        End Sub

        Public Shared Function [Call](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder58.Call")
        End Function
    End Class

    Friend NotInheritable Class Shared28
        Private Sub New()
        End Sub

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Shared28.Execute")
        End Function
    End Class

    Friend NotInheritable Class Singleton33
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton33.Invoke")
        End Function
    End Class

    Friend NotInheritable Class Singleton16
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton16.Invoke")
        End Function
    End Class

    Friend NotInheritable Class Singleton21
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton21.Invoke")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder116
        Private Sub New()
        End Sub

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder116.Execute")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder115
        Private Sub New()
        End Sub

        Public Shared Function [c018402cc86b74228e2d0d7e787af5a2e](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder115.c018402cc86b74228e2d0d7e787af5a2e")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder113
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The Execute members throughout this file share one signature and one behaviour, so they
        ''' differ only in the message text identifying their class.
        ''' </summary>
        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder113.Execute")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder81
        Private Sub New()
        End Sub

        Public Shared Function [c0b0dcec2dffaf4ca19663fe17f4ff89c](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder81.c0b0dcec2dffaf4ca19663fe17f4ff89c")
        End Function
    End Class

    Friend NotInheritable Class Singleton53
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("Singleton53.Invoke")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder53
        Private Sub New()
        End Sub

        Public Shared Function [c0b0dcec2dffaf4ca19663fe17f4ff89c](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder53.c0b0dcec2dffaf4ca19663fe17f4ff89c")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder61
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The message string is the single way to tell a failure here from the other Call members,
        ''' so it must keep naming SharedHolder61.
        ''' </summary>
        Public Shared Function [Call](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder61.Call")
        End Function
    End Class

    Friend NotInheritable Class SharedHolder19
        Private Sub New()
        End Sub

        ''' <summary>
        ''' SharedHolder19 closes the namespace; adding a class means repeating the same pattern: a
        ''' private constructor, Public Shared members that take ParamArray Object(), and a Throw
        ''' whose string names the class and member exactly.
        ''' </summary>
        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("SharedHolder19.Execute")
        End Function
    End Class

End Namespace

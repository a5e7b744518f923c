' STAND-IN. The code hides its own strings, numbers and calls behind helper classes that are not
' part of the source (the helpers with two-word names). Each class here only has the members its call sites use, and every
' member throws NotSupportedException: the hidden table is not part of the source. Nothing is
' decoded and no text stands in its place.

Namespace Global.Support

    ''' <summary>
    ''' Members of ScarletPlinth are reached only through the class name. NotInheritable and the
    ''' private constructor stop anyone from subclassing it or creating an instance.
    ''' </summary>
    Friend NotInheritable Class ScarletPlinth
        Private Sub New()
        End Sub

        ''' <summary>
        ''' ParamArray lets callers pass any number of arguments, including none. The body never
        ''' reads them, so their count and types do not change the outcome.
        ''' </summary>
        Public Shared Function [IsNewUser](ParamArray args As Object()) As Object
            ' NotInSource only builds the NotSupportedException and returns it. The Throw is what
            ' raises it. Writing Return here would hand the exception object back to the caller as
            ' an ordinary Object result.
            Throw HiddenTable.NotInSource("ScarletPlinth.IsNewUser")
        End Function

        ''' <summary>
        ''' Invoke follows the same shape as IsNewUser. The declared Object return type never
        ''' carries a value, because the body throws before any result exists.
        ''' </summary>
        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("ScarletPlinth.Invoke")
        End Function

        ''' <summary>
        ''' Compare returns Object rather than an Integer. Callers that cast its result never get
        ''' that far, since the call throws first.
        ''' </summary>
        Public Shared Function [Compare](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("ScarletPlinth.Compare")
        End Function
    End Class

    ''' <summary>
    ''' Each of AlderGlyph's three shared functions throws NotSupportedException. Its message names
    ''' AlderGlyph and the member that was called.
    ''' </summary>
    Friend NotInheritable Class AlderGlyph
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("AlderGlyph.Invoke")
        End Function

        ''' <summary>
        ''' This name is used as it stands. AlderGlyph, MantisTrack, OsierPlank and ClockRelay each
        ''' declare a member with this exact name. Each is a separate function, and each passes its
        ''' own class name to NotInSource.
        ''' </summary>
        Public Shared Function [c0b0dcec2dffaf4ca19663fe17f4ff89c](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("AlderGlyph.c0b0dcec2dffaf4ca19663fe17f4ff89c")
        End Function

        ''' <summary>
        ''' This Format belongs to AlderGlyph and is unrelated to String.Format. A call with a
        ''' format string and values still throws.
        ''' </summary>
        Public Shared Function [Format](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("AlderGlyph.Format")
        End Function
    End Class

    ''' <summary>
    ''' RavineLock has the same three member names as HatchMeter's first three. The classes share no
    ''' state, so each call depends only on the class named in it.
    ''' </summary>
    Friend NotInheritable Class RavineLock
        Private Sub New()
        End Sub

        Public Shared Function [Slice](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("RavineLock.Slice")
        End Function

        ''' <summary>
        ''' Call is a Visual Basic keyword, so the square brackets are required for this name. On
        ''' names such as Slice they are allowed but change nothing.
        ''' </summary>
        Public Shared Function [Call](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("RavineLock.Call")
        End Function

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("RavineLock.Execute")
        End Function
    End Class

    ''' <summary>
    ''' MulberryVane has a single shared member, so any use of this class ends in
    ''' NotSupportedException.
    ''' </summary>
    Friend NotInheritable Class MulberryVane
        Private Sub New()
        End Sub

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("MulberryVane.Execute")
        End Function
    End Class

    ''' <summary>
    ''' MantisTrack has four shared functions. Each one passes a string of the form
    ''' "MantisTrack.member" to NotInSource.
    ''' </summary>
    Friend NotInheritable Class MantisTrack
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The text passed to NotInSource is joined after "Support." in the exception message. It
        ''' must keep matching the class and member name, or the message will point at the wrong
        ''' place.
        ''' </summary>
        Public Shared Function [Run](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("MantisTrack.Run")
        End Function

        Public Shared Function [Create](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("MantisTrack.Create")
        End Function

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("MantisTrack.Invoke")
        End Function

        Public Shared Function [c0b0dcec2dffaf4ca19663fe17f4ff89c](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("MantisTrack.c0b0dcec2dffaf4ca19663fe17f4ff89c")
        End Function
    End Class

    ''' <summary>
    ''' HatchMeter has the most members in this file, five. It shares Slice and Call with RavineLock
    ''' and QuartzAnchor, and shares its bracketed hex-like name with QuartzAnchor.
    ''' </summary>
    Friend NotInheritable Class HatchMeter
        Private Sub New()
        End Sub

        Public Shared Function [Slice](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("HatchMeter.Slice")
        End Function

        Public Shared Function [Call](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("HatchMeter.Call")
        End Function

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("HatchMeter.Execute")
        End Function

        Public Shared Function [c018402cc86b74228e2d0d7e787af5a2e](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("HatchMeter.c018402cc86b74228e2d0d7e787af5a2e")
        End Function

        ''' <summary>
        ''' GetMessage raises an exception of its own. Its result cannot serve as fallback text
        ''' inside an error handler, because the handler would then throw too.
        ''' </summary>
        Public Shared Function [GetMessage](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("HatchMeter.GetMessage")
        End Function
    End Class

    ''' <summary>
    ''' BurrowTrunk's two functions both throw. AppendFilter therefore never returns anything that
    ''' could be appended to.
    ''' </summary>
    Friend NotInheritable Class BurrowTrunk
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("BurrowTrunk.Invoke")
        End Function

        Public Shared Function [AppendFilter](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("BurrowTrunk.AppendFilter")
        End Function
    End Class

    ''' <summary>
    ''' OsierPlank has only the hex-like member also found in AlderGlyph, MantisTrack and
    ''' ClockRelay.
    ''' </summary>
    Friend NotInheritable Class OsierPlank
        Private Sub New()
        End Sub

        Public Shared Function [c0b0dcec2dffaf4ca19663fe17f4ff89c](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("OsierPlank.c0b0dcec2dffaf4ca19663fe17f4ff89c")
        End Function
    End Class

    Friend NotInheritable Class ClockRelay
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("ClockRelay.Invoke")
        End Function

        Public Shared Function [c0b0dcec2dffaf4ca19663fe17f4ff89c](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("ClockRelay.c0b0dcec2dffaf4ca19663fe17f4ff89c")
        End Function
    End Class

    ''' <summary>
    ''' RivetCrane pairs GetErrorText and GetMessage with Execute. All three throw, so none can
    ''' report on a failure of another.
    ''' </summary>
    Friend NotInheritable Class RivetCrane
        Private Sub New()
        End Sub

        Public Shared Function [GetErrorText](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("RivetCrane.GetErrorText")
        End Function

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("RivetCrane.Execute")
        End Function

        Public Shared Function [GetMessage](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("RivetCrane.GetMessage")
        End Function
    End Class

    ''' <summary>
    ''' PumiceRail, KnotTable, DriftCollar, BridgeCompass, HavenTether, MantleIndex, IsotopeCard,
    ''' MarkerIndex and GlazeRoll each have only Invoke. For that reason their calls all behave the
    ''' same.
    ''' </summary>
    Friend NotInheritable Class PumiceRail
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("PumiceRail.Invoke")
        End Function
    End Class

    ''' <summary>
    ''' QuartzAnchor shares Slice and Call with RavineLock and HatchMeter. Its third member has the
    ''' same name as HatchMeter's hex-like one.
    ''' </summary>
    Friend NotInheritable Class QuartzAnchor
        Private Sub New()
        End Sub

        Public Shared Function [Slice](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("QuartzAnchor.Slice")
        End Function

        Public Shared Function [Call](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("QuartzAnchor.Call")
        End Function

        Public Shared Function [c018402cc86b74228e2d0d7e787af5a2e](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("QuartzAnchor.c018402cc86b74228e2d0d7e787af5a2e")
        End Function
    End Class

    Friend NotInheritable Class KnotTable
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("KnotTable.Invoke")
        End Function
    End Class

    ''' <summary>
    ''' ReelCounter, CinderWharf and LumenSpire each have only a bracketed Call.
    ''' </summary>
    Friend NotInheritable Class ReelCounter
        Private Sub New()
        End Sub

        Public Shared Function [Call](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("ReelCounter.Call")
        End Function
    End Class

    Friend NotInheritable Class DriftCollar
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("DriftCollar.Invoke")
        End Function
    End Class

    ''' <summary>
    ''' SetError throws instead of storing anything. After a failed call, no error state is left
    ''' behind to read later.
    ''' </summary>
    Friend NotInheritable Class WillowDial
        Private Sub New()
        End Sub

        Public Shared Function [SetError](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("WillowDial.SetError")
        End Function

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("WillowDial.Invoke")
        End Function
    End Class

    Friend NotInheritable Class BridgeCompass
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("BridgeCompass.Invoke")
        End Function
    End Class

    ''' <summary>
    ''' A new exception object is built on each call, so no instance is shared between threads or
    ''' calls. Its stack trace starts at the member that threw it.
    ''' </summary>
    Friend NotInheritable Class HavenTether
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("HavenTether.Invoke")
        End Function
    End Class

    Friend NotInheritable Class MantleIndex
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("MantleIndex.Invoke")
        End Function
    End Class

    Friend NotInheritable Class CinderWharf
        Private Sub New()
        End Sub

        Public Shared Function [Call](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("CinderWharf.Call")
        End Function
    End Class

    Friend NotInheritable Class IsotopeCard
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("IsotopeCard.Invoke")
        End Function
    End Class

    Friend NotInheritable Class MarkerIndex
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("MarkerIndex.Invoke")
        End Function
    End Class

    Friend NotInheritable Class GlazeRoll
        Private Sub New()
        End Sub

        Public Shared Function [Invoke](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("GlazeRoll.Invoke")
        End Function
    End Class

    ''' <summary>
    ''' HollowPulse has a single Execute, the same name used by RavineLock, MulberryVane, HatchMeter
    ''' and RivetCrane.
    ''' </summary>
    Friend NotInheritable Class HollowPulse
        Private Sub New()
        End Sub

        Public Shared Function [Execute](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("HollowPulse.Execute")
        End Function
    End Class

    Friend NotInheritable Class LumenSpire
        Private Sub New()
        End Sub

        ''' <summary>
        ''' LumenSpire.Call, like every member in this file, takes its arguments as Object and
        ''' throws NotSupportedException.
        ''' </summary>
        Public Shared Function [Call](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("LumenSpire.Call")
        End Function
    End Class

End Namespace

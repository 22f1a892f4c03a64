Imports MilaVio

Public Class LoggingTests
    Inherits ProgramTest

    ''' <summary>
    ''' The first reading after each Timer1Second tick is logged at rate one, and later ones before
    ''' the next tick are ignored.
    ''' </summary>
    <Fact>
    Public Sub AtRateOneOneReadingIsLoggedPerTick()
        StartWithSensors(1)
        Deliver(1, Reading(10, 20))
        ' A reading that arrives before any tick is not logged.
        Run(Sub() Assert.Equal(0, LogDataCount_1))
        Tick()
        ' After the first tick, 11 is logged and 12 is ignored. After the second tick, 13 is
        ' logged. So the two entries and their min and max come from 11 and 13 only.
        Deliver(1, Reading(11, 21))
        Deliver(1, Reading(12, 22))
        Tick()
        Deliver(1, Reading(13, 23))
        Run(Sub()
                Assert.Equal(2, LogDataCount_1)
                Assert.Equal({11, 13, 21, 23}, {DataPM25_1(0), DataPM25_1(1), DataPM10_1(0), DataPM10_1(1)})
                Assert.Equal({11, 13, 21, 23}, {MinPM25_1, MaxPM25_1, MinPM10_1, MaxPM10_1})
            End Sub)
    End Sub

    <Fact>
    Public Sub AtRateFiveTheAverageSinceTheLastIntervalIsLogged()
        StartWithSensors(1)
        Run(Sub() DustSampleRate = 5)
        For n As Integer = 0 To 4
            Deliver(1, Reading(10 + 2 * n, 20 + 2 * n))
            Tick()
        Next
        Run(Sub() Assert.Equal(0, LogDataCount_1))
        ' Five ticks end the interval, and this delivery logs one entry: the mean of the five
        ' earlier readings, (10+12+14+16+18)/5 = 14 and (20+…+28)/5 = 24, with its own 100 left
        ' out.
        Deliver(1, Reading(100, 100))
        Run(Sub()
                Assert.Equal(1, LogDataCount_1)
                Assert.Equal({14, 24}, {DataPM25_1(0), DataPM10_1(0)})
            End Sub)
    End Sub
End Class

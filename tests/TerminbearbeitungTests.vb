Imports MySqlConnector
Imports Wochenplan.My

' Tests of issue 16 (early slot, confirmed treatments, merging available times) through the
' routines the context menu of a calendar column calls, against the stub MariaDB of stubs/env.sh.
Public Class TerminbearbeitungTests

    ''' <summary>The column of therapist pNummer on the day pDatum, with its week shown.</summary>
    Private Shared Async Function Spaltentag(pDatum As Date, pNummer As Integer) As Task(Of UC_BehandlerTag)
        Await TerminUi.WocheAnzeigen(pDatum)
        Return MyProject.Forms.Kalenderblatt.BehandlerTagHolen(DatumToIndexTag(pDatum, 0), TerminUi.Spalte(pNummer))
    End Function

    Private Shared Async Function Warten(pBedingung As Func(Of Boolean)) As Task
        Dim vWarten As Integer = 0
        While Not pBedingung() AndAlso vWarten < 100
            Await Task.Delay(100)
            vWarten += 1
        End While
        Await Task.Delay(2500)
        MyProject.Forms.Kalenderblatt.Timer_Aktualisieren.Stop()
    End Function

    <Fact>
    Public Sub Fruehtermin_legtFreizeitAbFuenfUhrVorOhneSlotZuDoppeln()
        Dim vTag As Date = TerminUi.Werktag(3, 4)
        TerminUi.TagZuruecksetzen(vTag, 2)
        Dim vVorher As List(Of String) = TerminUi.Tag(vTag, 2)
        Dim vBeginn As Boolean() = CType(vTagesbeginn.Clone(), Boolean())
        Try
            TerminUi.Ausfuehren(
                Async Function()
                    Await TerminUi.Grundzustand()
                    vTagesbeginn = {True, False, False}          ' Tagesstart 5 Uhr
                    Dim vSpalte = Await Spaltentag(vTag, 2)
                    ' as the context menu item does it after its confirmation
                    vSpalte.FruehterminZulassen()
                    Await Warten(Function() TerminUi.Tag(vTag, 2)(0) = "|@FREI|05:00|07:00")
                End Function)
            Dim vNachher As List(Of String) = TerminUi.Tag(vTag, 2)
            Assert.Equal({"|@FREI|05:00|07:00", "|@FREI|07:00|08:00"}, vNachher.Take(2).ToArray())
            Assert.Equal(vVorher.Skip(1).ToArray(), vNachher.Skip(2).ToArray())
        Finally
            vTagesbeginn = vBeginn
            TerminUi.TagZuruecksetzen(vTag, 2)
        End Try
    End Sub

End Class

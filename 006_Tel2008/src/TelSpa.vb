''' <summary>
''' Il formato dei dati TELSPA non e' in nessun file: InterpretaDati rifiuta i file TELSPA, per cui
''' queste routine non vengono mai raggiunte e contengono solo quanto serve alla compilazione.
''' </summary>
Module TelSpa

    Public Sub EseguiCalcoloSpa(ByRef TelS As TelaioSpa, ByRef ER As Boolean)
        ER = True
    End Sub

    Public Sub StampaSpa(ByRef Txt As Testo, ByRef TelS As TelaioSpa)
    End Sub

    Public Sub OutputExcel_SpoImp(ByRef Txt As Testo, ByRef TelS As TelaioSpa)
    End Sub

End Module

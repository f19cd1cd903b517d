''' <summary>
''' Umblatt-Seite; der Code ruft nur Dispose (EndeProgramm).
''' </summary>
Friend Class FUmBlatt
End Class

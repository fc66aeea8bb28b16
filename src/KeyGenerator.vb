''' <summary>
''' Builds a registration key of four groups of up to five hex digits, joined by dashes, from
''' character codes of the username and four multipliers.
''' </summary>
Module KeyGenerator
    Public Function KeyGen(ByVal username As String, ByVal var1 As Object, ByVal var2 As Object, ByVal var3 As Object, ByVal var4 As Object) As String

        Dim nameLength, sN1, sN2, sN3, sN4, letter1, letter2, letter3, letter4

        nameLength = Len(username)
        letter1 = Asc(Left(username, 1))
        letter2 = Asc(Right(username, 1))
        ' Asc reads only the first character, so this matches letter1 for any name of two or more
        ' characters; an empty name makes Asc throw.
        letter3 = Asc(Left(username, nameLength / 2))
        letter4 = Asc(Right(username, nameLength / 2))

        sN1 = Right(Hex((letter1 * letter2) + ((letter3 + letter4) * var1) * 100), 5)
        sN2 = Left(Hex((letter2 * letter4) + ((letter1 + letter2) * var2) * 100), 5)
        sN3 = Right(Hex((letter1 * letter3) + ((letter2 + letter4) * var3) * 100), 5)
        sN4 = Left(Hex((letter2 * letter4) + ((letter3 + letter1) * var4) * 100), 5)

        KeyGen = sN1 + "-" + sN2 + "-" + sN3 + "-" + sN4
    End Function
End Module

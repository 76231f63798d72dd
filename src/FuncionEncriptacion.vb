Namespace GalneNia
Public Class FuncionEncriptacion
    Public Shared Function EncriptarStr(ByVal S As String) As String
        Dim Key, Result As String
        Dim I, KeyChar, StrChar As Integer
        'string a utilizar como key para encriptar
        Key = "ENCRYPTION_KEY_PLACEHOLDER"
        'Despues de encriptarse el password este sera la var que se almacena en la BD
        Result = ""
        'Se valida para que no haya debe de existir una clave de encriptacion
        If Len(Key) > 0 Then
            'Todo el string a encriptar se pasa a numeros
            For I = 1 To Len(S)
                'Se ontienen los char en numeros del string a encriptar
                StrChar = AscW(Mid(S, I, 1))
                'Se obtiene el siguiente numero de la clave que se va agregando al numero en cuestion
                'si ya se termino la longitud de la key se empiezan a repetir los números hasta terminar todos
                'los números de la clave S
                If I > Len(Key) Then
                    KeyChar = AscW(Mid(Key, (I Mod Len(Key)) + 1, 1))
                Else : KeyChar = AscW(Mid(Key, I, 1))
                End If
                'Se le va sumando el caracter de la clave al string a encriptar y dando
                'Caracteres extendidos. el 64 es para no afectar los caracteres que corresponden
                'Al alfanumerico
                StrChar = StrChar + KeyChar + 64
                'Lo anterior se debe de repetir hasta enconrar el numero de caracteres
                'Del alfabeto ascii extendido que
                If StrChar > 255 Then StrChar = StrChar - 256
                'Además por cada encripcion se van cojiendo los caracteres que
                'el número
                Result = Result & ChrW(StrChar)
                'da el codigo ascii nuevo despues dela encripcion
                'Una vez que las operaciones de encriptacion terminan los caracteres que
                'Se van obntiniendo de ASCII Extendido se van concatenando y se regresan
                'Como el string encriptado final.
            Next I
        Else : Result = S
        End If
        Return Result
    End Function
    Public Shared Function DesencriptarStr(ByVal S As String) As String
        Dim Key, Result As String
        Dim I, KeyChar, StrChar As Integer
        'string que funciona como palabra clave para desencriptar
        Key = "ENCRYPTION_KEY_PLACEHOLDER"
        Result = ""
        'todo el string a desencriptar debe de tener una key
        If Len(Key) > 0 Then
            'Un por un caracter del código se va obteniendo
            For I = 1 To Len(S)
                'se obiene el codigo ascii y si este es mayor que la palabra clave
                'se itera la key para obtener los siguientes números de la misma y
                'repetirla desde el principio 
                StrChar = AscW(Mid(S, I, 1))
                If I > Len(Key) Then
                    KeyChar = AscW(Mid(Key, (I Mod Len(Key)) + 1, 1))
                ElseIf I <= Len(Key) Then
                    KeyChar = AscW(Mid(Key, I, 1))
                End If
                'DEscripto es invertir el proceso de escripción primero restando a cada numero asciid
                StrChar = StrChar - KeyChar - 64
                'VERIFICA QUE EL NUMERO DE ENTRADA SER MAYOR QUE 0
                If Math.Sign(StrChar) = -1 Then StrChar = 256 + StrChar
                'pero sin volverlo negativo regresandalo a "vuelta" en la tabla en ascii
                Result = Result & ChrW(StrChar)
                'Finalmente los caracteres son desencriptados y los numeros asciid se van para regresar la
                'String ya desencriptada
            Next
        Else : Result = S
        End If
        Return Result

    End Function
End Class
End Namespace

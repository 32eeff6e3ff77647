Module modDisplay

    'function compares the album artists with the track artists; if the track artists start with the album artists then only the extra credit is returned, so that each track only shows what differs from the album
    Public Function getTrackArtistsToDisplay(ByVal albumArtists As String, ByVal trackArtists As String) As String

        Dim cleanStringEnd As String

        Try

            cleanStringEnd = ""

            If Trim(albumArtists) = Trim(trackArtists) Then

                Return ""

            ElseIf Trim(albumArtists) = Mid(trackArtists, 1, Len(albumArtists)) Then

                ' For example, album "Ann" and track "Ann feat. Bo" give "feat. Bo". Only the
                ' leading album artists text is removed.
                cleanStringEnd = Trim(Mid(trackArtists, Len(albumArtists) + 1))

                ' A leftover that starts with a comma, as from "Ann, Bo", is a plain list of
                ' names, so the full track credit is kept.
                If Mid(cleanStringEnd, 1, 1) = "," Then

                    Return trackArtists

                Else

                    Return cleanStringEnd

                End If

            Else

                Return trackArtists

            End If

        Catch ex As Exception

            ErrorProcess(ex)

            Return ""

        End Try

    End Function

End Module

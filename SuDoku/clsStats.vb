Imports System.Xml
Imports System.Windows.Forms
Imports System.IO
''' <summary>
''' Keeps one running record for each pair of grid size and level, and converts the list to and from
''' XML attributes.
''' </summary>
Public Class clsStats
    ''' <summary>
    ''' Empty rather than Nothing after New or ResetStats, so For Each runs zero times instead of
    ''' failing.
    ''' </summary>
    Public Stats() As clsOneStat

#Region "Init"
    Public Sub New()
        ' An upper bound of -1 gives a zero-length array.
        ReDim Stats(-1)
    End Sub
#End Region


#Region "Add Game"
    ''' <summary>
    ''' Linear search for the record that matches both size and level. Returns its position, or -1
    ''' when there is none.
    ''' </summary>
    Private Function GetStatsIndex(ByVal GameSize As Integer, ByVal Level As Integer) As Integer
        Try
            If IsNothing(Stats) Then Return -1

            Dim Index As Integer = 0

            'Look for this run in the stats
            For Each stat As clsOneStat In Stats
                If stat.Level = Level And stat.Size = GameSize Then Return Index
                Index += 1
            Next

            Return -1
        Catch ex As Exception
            Debug.WriteLine("Error in clsStats.GetStatsIndex " & ex.ToString)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Appends a zeroed record and returns its position. ReDim Preserve keeps the existing records
    ''' while growing the array by one. Returns -1 if anything throws.
    ''' </summary>
    Private Function AddNewStat(ByVal GameSize As Integer, ByVal Level As Integer) As Integer
        Try
            Dim Index As Integer = -1
            Dim onestat As clsOneStat


            If IsNothing(Stats) OrElse UBound(Stats) = -1 Then
                ReDim Stats(0)
                Index = 0
            Else
                Index = UBound(Stats) + 1
                ReDim Preserve Stats(Index)
            End If
            onestat = New clsOneStat
            onestat.Size = GameSize
            onestat.Level = Level

            onestat.TotalGames = 0
            onestat.BestTime = 0
            onestat.TotalTime = 0

            Stats(Index) = onestat

            Return Index
        Catch ex As Exception
            Debug.WriteLine("Error in clsStats.AddNewStat " & ex.ToString)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' A size and level with no record report 0, the same value BestTime holds before any finished
    ''' game.
    ''' </summary>
    Public Function BestTime(ByVal Gamesize As Integer, ByVal Level As Integer) As Integer
        Try
            Dim Index As Integer

            Index = GetStatsIndex(Gamesize, Level)
            If Index = -1 Then Return 0

            Return Stats(Index).BestTime
        Catch ex As Exception
            Debug.WriteLine("Error in clsStats.BestTime " & ex.ToString)
            Return 0
        End Try
    End Function

    Public Function TotalGames(ByVal Gamesize As Integer, ByVal Level As Integer) As Integer
        Try
            Dim Index As Integer

            Index = GetStatsIndex(Gamesize, Level)
            If Index = -1 Then Return 0

            Return Stats(Index).TotalGames
        Catch ex As Exception
            Debug.WriteLine("Error in clsStats.TotalGames " & ex.ToString)
            Return 0
        End Try
    End Function

    Public Sub ResetStats()
        ReDim Stats(-1)
    End Sub

    ''' <summary>
    ''' Total time over games is a Double converted to Integer on return, so it rounds to the
    ''' nearest whole number: 100 seconds over 3 games gives 33. No record or no games gives 0.
    ''' </summary>
    Public Function AverageTime(ByVal GameSize As Integer, ByVal Level As Integer) As Integer
        Try
            Dim Index As Integer

            Index = GetStatsIndex(GameSize, Level)

            If Index = -1 Then Return 0

            If Stats(Index).TotalGames > 0 Then
                Return Stats(Index).TotalTime / Stats(Index).TotalGames
            Else
                Return 0
            End If
        Catch ex As Exception
            Debug.WriteLine("Error in clsStats.AverageTime " & ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Records a finished game and creates the size and level record first if needed.
    ''' </summary>
    Public Sub UpdateStats(ByVal GameSize As Integer, ByVal Level As Integer, ByVal Time As Integer)
        Try
            Dim Index As Integer

            'Look in stats array and see if this stat has been recored. If so, see if we have a bet
            'time. 
            Index = GetStatsIndex(GameSize, Level)
            If Index = -1 Then Index = AddNewStat(GameSize, Level)
            If Index = -1 Then
                Debug.WriteLine("Unable to update player statistics")
                Return
            End If

            Stats(Index).TotalGames += 1
            Stats(Index).TotalTime += Time

            ' A BestTime of 0 means no best yet, so the first game always sets it. After that only
            ' a faster time replaces it: a best of 120 and a new time of 100 gives 100.
            If Time < Stats(Index).BestTime Or Stats(Index).BestTime = 0 Then
                Stats(Index).BestTime = Time
            End If
        Catch ex As Exception
            Debug.WriteLine("Error in clsStats.UpdateStats " & ex.ToString)
            Return
        End Try
    End Sub


#End Region

#Region "File IO"
    ''' <summary>
    ''' Writes one GameStatistic element per record, with all five fields as attributes. The
    ''' elements are built under a GameStatistics root, but only its InnerXml is returned, so the
    ''' string holds the child elements without that wrapper. Returns an empty string on error.
    ''' </summary>
    Public Function ToXML() As String
        Try
            Dim Doc As XmlDocument
            Dim Element As XmlElement
            Dim BaseElement As XmlElement
            Dim Attrib As XmlAttribute

            Doc = New XmlDocument

            BaseElement = Doc.CreateElement("GameStatistics")

            For Each stat As clsOneStat In Stats
                Element = Doc.CreateElement("GameStatistic")
                Attrib = Doc.CreateAttribute("Level")
                Attrib.Value = CStr(stat.Level)
                Element.Attributes.Append(Attrib)
                Attrib = Doc.CreateAttribute("Size")
                Attrib.Value = CStr(stat.Size)
                Element.Attributes.Append(Attrib)
                Attrib = Doc.CreateAttribute("TotalTime")
                Attrib.Value = CStr(stat.TotalTime)
                Element.Attributes.Append(Attrib)
                Attrib = Doc.CreateAttribute("BestTime")
                Attrib.Value = CStr(stat.BestTime)
                Element.Attributes.Append(Attrib)
                Attrib = Doc.CreateAttribute("TotalGames")
                Attrib.Value = CStr(stat.TotalGames)
                Element.Attributes.Append(Attrib)

                BaseElement.AppendChild(Element)
            Next

            Doc.AppendChild(BaseElement)
            Return BaseElement.InnerXml
        Catch ex As Exception
            Debug.WriteLine("Error in clsStats.ToXML " & ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Replaces Stats with one record per GameStatistic element directly under the document's root,
    ''' and any missing attribute becomes 0. A string that does not parse as an XML document with
    ''' one root makes LoadXml throw. That is caught and leaves Stats unchanged.
    ''' </summary>
    Public Sub FromXML(ByVal sXML As String)
        Try
            Dim Doc As XmlDocument
            Dim BaseElement As XmlElement
            Dim Elements As XmlNodeList
            Dim Attrib As XmlAttribute
            Dim Index As Integer

            Doc = New XmlDocument

            Doc.LoadXml(sXML)

            BaseElement = Doc.DocumentElement
            Elements = BaseElement.SelectNodes("GameStatistic")

            If IsNothing(Elements) Then
                Debug.WriteLine("No Stats in XML")
                Exit Sub
            End If

            ' Sized from the node count, so each element fills the next slot in document order.
            ReDim Stats(Elements.Count - 1)
            Index = 0
            For Each node As XmlElement In Elements
                Dim stat As New clsOneStat

                If node.HasAttribute("Level") Then
                    Attrib = node.Attributes("Level")
                    stat.Level = CInt(Attrib.Value)
                Else
                    stat.Level = 0
                End If

                If node.HasAttribute("Size") Then
                    Attrib = node.Attributes("Size")
                    stat.Size = CInt(Attrib.Value)
                Else
                    stat.Size = 0
                End If

                If node.HasAttribute("TotalTime") Then
                    Attrib = node.Attributes("TotalTime")
                    stat.TotalTime = CLng(Attrib.Value)
                Else
                    stat.TotalTime = 0
                End If

                If node.HasAttribute("BestTime") Then
                    Attrib = node.Attributes("BestTime")
                    stat.BestTime = CLng(Attrib.Value)
                Else
                    stat.BestTime = 0
                End If

                If node.HasAttribute("TotalGames") Then
                    Attrib = node.Attributes("TotalGames")
                    stat.TotalGames = CLng(Attrib.Value)
                Else
                    stat.TotalGames = 0
                End If

                Stats(Index) = stat
                Index += 1
            Next

        Catch ex As Exception
            Debug.WriteLine("Error in ClsStats.FromXML " & ex.ToString)
        End Try
    End Sub


#End Region
End Class

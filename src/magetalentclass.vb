''' <summary>
''' Turns a digit string of chosen ranks across three talent trees into a list of spell-ID entries
''' for a server command. The public string fields are the lookup table: each tree position has one
''' field per rank, holding the spell ID that progress adds when the matching digit appears.
''' progress reads characters 0 through 60 in a fixed order and collects the IDs into a working list
''' kept on the instance. It then formats each ID with the given spec text and appends it to the
''' caller's list. Because that working list is cleared at the start of every call, calls on one
''' instance share it and each call discards the previous call's IDs.
''' </summary>
Public Class magetalentclass
    'modeled after shamanspec. Afaik codewise all specs are the same, 

    ''' <summary>
    ''' <para>In the WoW server, each talent has multiple values (1-3).Values as spell ID's.</para>
    ''' <para>One value is accessible by typing .learn ID in game. That smallest of the three values allows player to produce the commands</para>
    ''' Value order doesn't follow talent tree order, lower in the tree implies higher spell id.
    ''' <para>for example spellID 11088 will fail the command , while talent string "00200041100310001" works</para>  
    ''' <para>replace 0  to TalentNotChosen, 1 to DesiredTalent1, 2 to DesiredTalen2, etc</para>  
    ''' </summary>
    ''' <remarks></remarks>
    '''
    'Add new talent values manually to new versions WoW
    Public MageBl1Tal1Ran1 As String = "11213"
    ''' <summary>
    ''' The first-tree fields are read by progress from characters 0 to 20 of the talent string: the
    ''' field whose name ends TalN is used for character N-1, and the digit in that character picks
    ''' the RanK field with the same K. A digit with no matching RanK field adds nothing. The IDs
    ''' stay strings because progress only concatenates them into text and never parses them as
    ''' numbers.
    ''' </summary>
    Public MageBl1Tal1Ran2 As String = "12574"
    Public MageBl1Tal1Ran3 As String = "12575"
    Public MageBl1Tal2Ran1 As String = "11255"
    Public MageBl1Tal2Ran2 As String = "12598"
    Public MageBl1Tal3Ran1 As String = "44400"
    Public MageBl1Tal3Ran2 As String = "44402"
    Public MageBl1Tal3Ran3 As String = "44403"
    Public MageBl1Tal4Ran1 As String = "29447"
    Public MageBl1Tal4Ran2 As String = "55339"
    Public MageBl1Tal4Ran3 As String = "55340"
    Public MageBl1Tal5Ran1 As String = "84722"
    Public MageBl1Tal5Ran2 As String = "84723"
    Public MageBl1Tal6Ran1 As String = "83513"
    Public MageBl1Tal6Ran2 As String = "83515"
    Public MageBl1Tal7Ran1 As String = "31569"
    Public MageBl1Tal7Ran2 As String = "31570"
    Public MageBl1Tal8Ran1 As String = "44378"
    Public MageBl1Tal8Ran2 As String = "44379"
    Public MageBl1Tal9Ran1 As String = "12043"
    Public MageBl1Tal10Ran1 As String = "44404"
    Public MageBl1Tal10Ran2 As String = "54486"
    Public MageBl1Tal11Ran1 As String = "31574"
    Public MageBl1Tal11Ran2 As String = "31575"
    Public MageBl1Tal11Ran3 As String = "54354"
    Public MageBl1Tal12Ran1 As String = "11210"
    Public MageBl1Tal12Ran2 As String = "12592"
    Public MageBl1Tal13Ran1 As String = "82930"
    Public MageBl1Tal14Ran1 As String = "44394"
    Public MageBl1Tal14Ran2 As String = "44395"
    Public MageBl1Tal15Ran1 As String = "90787"
    Public MageBl1Tal15Ran2 As String = "90788"
    Public MageBl1Tal16Ran1 As String = "31571"
    Public MageBl1Tal16Ran2 As String = "31572"
    Public MageBl1Tal17Ran1 As String = "31589"
    Public MageBl1Tal18Ran1 As String = "86181"
    Public MageBl1Tal18Ran2 As String = "86209"
    Public MageBl1Tal19Ran1 As String = "54646"
    Public MageBl1Tal20Ran1 As String = "31584"
    Public MageBl1Tal20Ran2 As String = "31585"
    Public MageBl1Tal21Ran1 As String = "12042"
    '
    'class 1 tree 2
    Public MageBl2Tal1Ran1 As String = "29074"
    ''' <summary>
    ''' The second-tree fields are read from characters 21 to 41, so TalN is used for character
    ''' N+20; for example MageBl2Tal1 uses character 21 and MageBl2Tal21 uses character 41.
    ''' </summary>
    Public MageBl2Tal1Ran2 As String = "29075"
    Public MageBl2Tal2Ran1 As String = "11083"
    Public MageBl2Tal2Ran2 As String = "84253"
    Public MageBl2Tal2Ran3 As String = "84254"
    Public MageBl2Tal3Ran1 As String = "11078"
    Public MageBl2Tal3Ran2 As String = "11080"
    Public MageBl2Tal4Ran1 As String = "11119"
    Public MageBl2Tal4Ran2 As String = "11120"
    Public MageBl2Tal4Ran3 As String = "12846"
    Public MageBl2Tal5Ran1 As String = "18459"
    Public MageBl2Tal5Ran2 As String = "18460"
    Public MageBl2Tal5Ran3 As String = "54734"
    Public MageBl2Tal6Ran1 As String = "31641"
    Public MageBl2Tal6Ran2 As String = "31642"
    Public MageBl2Tal7Ran1 As String = "11103"
    Public MageBl2Tal7Ran2 As String = "12357"
    Public MageBl2Tal8Ran1 As String = "86948"
    Public MageBl2Tal8Ran2 As String = "86949"
    Public MageBl2Tal9Ran1 As String = "11113"
    Public MageBl2Tal10Ran1 As String = "44445"
    Public MageBl2Tal11Ran1 As String = "11115"
    Public MageBl2Tal11Ran2 As String = "11367"
    Public MageBl2Tal12Ran1 As String = "11094"
    Public MageBl2Tal13Ran1 As String = "11129"
    Public MageBl2Tal14Ran1 As String = "44446"
    Public MageBl2Tal14Ran2 As String = "44448"
    Public MageBl2Tal15Ran1 As String = "86914"
    Public MageBl2Tal16Ran1 As String = "84673"
    Public MageBl2Tal16Ran2 As String = "84674"
    Public MageBl2Tal17Ran1 As String = "31661"
    Public MageBl2Tal18Ran1 As String = "31679"
    Public MageBl2Tal18Ran2 As String = "31680"
    Public MageBl2Tal18Ran3 As String = "86880"
    Public MageBl2Tal19Ran1 As String = "34293"
    Public MageBl2Tal19Ran2 As String = "34295"
    Public MageBl2Tal20Ran1 As String = "11095"
    Public MageBl2Tal20Ran2 As String = "12872"
    Public MageBl2Tal20Ran3 As String = "12873"
    Public MageBl2Tal21Ran1 As String = "44457"
    '
    'class 1 tree 3
    Public MageBl3Tal1Ran1 As String = "83049"
    ''' <summary>
    ''' The third tree has 19 positions, read from characters 42 to 60, so TalN is used for
    ''' character N+41; MageBl3Tal19 at character 60 is the last position progress reads.
    ''' </summary>
    Public MageBl3Tal1Ran2 As String = "83050"
    Public MageBl3Tal2Ran1 As String = "11151"
    Public MageBl3Tal2Ran2 As String = "12952"
    Public MageBl3Tal2Ran3 As String = "12953"
    Public MageBl3Tal3Ran1 As String = "11170"
    Public MageBl3Tal3Ran2 As String = "12982"
    Public MageBl3Tal4Ran1 As String = "31670"
    Public MageBl3Tal4Ran2 As String = "31672"
    Public MageBl3Tal4Ran3 As String = "55094"
    Public MageBl3Tal5Ran1 As String = "11190"
    Public MageBl3Tal5Ran2 As String = "12486"
    Public MageBl3Tal6Ran1 As String = "83156"
    Public MageBl3Tal6Ran2 As String = "83157"
    Public MageBl3Tal7Ran1 As String = "11175"
    Public MageBl3Tal7Ran2 As String = "12569"
    Public MageBl3Tal7Ran3 As String = "12571"
    Public MageBl3Tal8Ran1 As String = "11185"
    Public MageBl3Tal8Ran2 As String = "12487"
    Public MageBl3Tal9Ran1 As String = "12472"
    Public MageBl3Tal10Ran1 As String = "44543"
    Public MageBl3Tal10Ran2 As String = "44545"
    Public MageBl3Tal10Ran3 As String = "83074"
    Public MageBl3Tal11Ran1 As String = "86259"
    Public MageBl3Tal11Ran2 As String = "86260"
    Public MageBl3Tal11Ran3 As String = "86314"
    Public MageBl3Tal12Ran1 As String = "44561"
    Public MageBl3Tal12Ran2 As String = "86500"
    Public MageBl3Tal12Ran3 As String = "86508"
    Public MageBl3Tal13Ran1 As String = "11958"
    Public MageBl3Tal14Ran1 As String = "44546"
    Public MageBl3Tal14Ran2 As String = "44548"
    Public MageBl3Tal14Ran3 As String = "44549"
    Public MageBl3Tal15Ran1 As String = "44745"
    Public MageBl3Tal15Ran2 As String = "54787"
    Public MageBl3Tal16Ran1 As String = "11426"
    Public MageBl3Tal17Ran1 As String = "86303"
    Public MageBl3Tal17Ran2 As String = "86304"
    Public MageBl3Tal18Ran1 As String = "84726"
    Public MageBl3Tal18Ran2 As String = "84727"
    Public MageBl3Tal19Ran1 As String = "44572"
    '
    Public thistalentlist As New List(Of String)
    ''' <summary>
    ''' This is working storage for progress. On the first call progress points thistalentlist at
    ''' this list, so from then on both fields name the same object. Each call clears and refills
    ''' it, and after a call it holds the bare IDs of that call until the next call starts. Code
    ''' that keeps a reference to either field sees its contents change on every call.
    ''' </summary>
    Public emptylist As New List(Of String)
    ''' <summary>
    ''' Decodes talentstring position by position, from character 0 to 60, and appends one entry to
    ''' talentlist per recognised nonzero digit, in string order rather than ID order. talentlist is
    ''' appended to and never cleared, so entries already in it stay ahead of the new ones. A
    ''' talentstring shorter than 61 characters throws at the first missing index, after the working
    ''' list is partly filled but before anything reaches talentlist. If talentlist is Nothing, the
    ''' code throws at the first Add, which happens only when at least one digit matched.
    ''' </summary>
    Function progress(ByVal talentstring As String, ByVal spec As String, ByRef talentlist As list(Of String)) As list(Of String)

        ' Rebinding to emptylist before clearing makes every call work on that one list, even if
        ' outside code assigned another list to the public thistalentlist field.
        thistalentlist = emptylist 'migt be dirty to use same list.
        ' The clear keeps IDs from the previous call out of this result; without it they would
        ' pile up and be emitted again into talentlist.
        thistalentlist.Clear()  'using same list to decrease memory usage.
        Dim talentchar As String = ""
        'length is checked by prepare command.
        talentchar = talentstring(0)
        ' Worked example: if talentstring starts "20300", character 0 is "2" and adds
        ' MageBl1Tal1Ran2 ("12574"), character 1 is "0" and adds nothing, and character 2 is "3"
        ' and adds MageBl1Tal3Ran3 ("44403"). At most one ID is added per position, and "0" or any
        ' other unmatched character is skipped silently.
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal1Ran1) 'shame MageBl1Tal1Ran2 does not work
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal1Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl1Tal1Ran3)
        End If
        '
        talentchar = talentstring(1)
        ' This is a two-rank position: "3" or any higher digit falls through both tests and adds
        ' nothing.
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal2Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal2Ran2)
        End If
        '
        talentchar = talentstring(2)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal3Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal3Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl1Tal3Ran3)
        End If
        '
        talentchar = talentstring(3)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal4Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal4Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl1Tal4Ran3)
        End If
        '
        talentchar = talentstring(4)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal5Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal5Ran2)
        End If
        '
        talentchar = talentstring(5)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal6Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal6Ran2)
        End If
        '
        talentchar = talentstring(6)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal7Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal7Ran2)
        End If
        '
        talentchar = talentstring(7)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal8Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal8Ran2)
        End If
        '
        talentchar = talentstring(8)
        ' This is a single-rank position: only "1" adds an ID. A "2" or "3" here is ignored rather
        ' than rejected, so the other positions still produce output.
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal9Ran1)
        End If
        '
        talentchar = talentstring(9)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal10Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal10Ran2)
        End If
        '
        talentchar = talentstring(10)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal11Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal11Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl1Tal11Ran3)
        End If
        '
        talentchar = talentstring(11)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal12Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal12Ran2)
        End If
        '
        talentchar = talentstring(12)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal13Ran1)
        End If
        '
        talentchar = talentstring(13)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal14Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal14Ran2)
        End If
        '
        talentchar = talentstring(14)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal15Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal15Ran2)
        End If
        '
        talentchar = talentstring(15)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal16Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal16Ran2)
        End If
        '
        talentchar = talentstring(16)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal17Ran1)
        End If
        '
        talentchar = talentstring(17)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal18Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal18Ran2)
        End If
        '
        talentchar = talentstring(18)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal19Ran1)
        End If
        '
        talentchar = talentstring(19)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal20Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl1Tal20Ran2)
        End If
        '
        talentchar = talentstring(20)
        ' Character 20 closes the first tree, and the next block starts the second tree at index
        ' 21.
        If talentchar = "1" Then
            thistalentlist.Add(MageBl1Tal21Ran1)
        End If
        '
        talentchar = talentstring(21)
        ' The second tree starts here at index 21. Its IDs land in the list after every first-tree
        ' ID, because the blocks run strictly in index order.
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal1Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal1Ran2)
        End If
        '
        talentchar = talentstring(22)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal2Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal2Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl2Tal2Ran3)
        End If
        '
        talentchar = talentstring(23)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal3Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal3Ran2)
        ElseIf talentchar = "3" Then
        End If
        '
        talentchar = talentstring(24)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal4Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal4Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl2Tal4Ran3)
        End If
        '
        talentchar = talentstring(25)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal5Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal5Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl2Tal5Ran3)
        End If
        '
        talentchar = talentstring(26)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal6Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal6Ran2)
        End If
        '
        talentchar = talentstring(27)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal7Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal7Ran2)
        End If
        '
        talentchar = talentstring(28)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal8Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal8Ran2)
        End If
        '
        talentchar = talentstring(29)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal9Ran1)
        End If
        '
        talentchar = talentstring(30)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal10Ran1)
        End If
        '
        talentchar = talentstring(31)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal11Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal11Ran2)
        End If
        '
        talentchar = talentstring(32)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal12Ran1)
        End If
        '
        talentchar = talentstring(33)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal13Ran1)
        End If
        '
        talentchar = talentstring(34)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal14Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal14Ran2)
        End If
        '
        talentchar = talentstring(35)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal15Ran1)
        End If
        '
        talentchar = talentstring(36)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal16Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal16Ran2)
        End If
        '
        talentchar = talentstring(37)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal17Ran1)
        End If
        '
        talentchar = talentstring(38)
        ' This three-rank position is at index 38. The digit "3" adds only the MageBl2Tal18Ran3
        ' ID. Ranks are not cumulative, so ranks 1 and 2 are not added as well, and the same holds
        ' for every position.
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal18Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal18Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl2Tal18Ran3)
        End If
        '
        talentchar = talentstring(39)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal19Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal19Ran2)
        End If
        '
        talentchar = talentstring(40)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal20Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl2Tal20Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl2Tal20Ran3)
        End If
        '
        talentchar = talentstring(41)
        ' Index 41 is the last second-tree position, and it accepts only "1".
        If talentchar = "1" Then
            thistalentlist.Add(MageBl2Tal21Ran1)
        End If
        '
        'class 1 tree 3
        talentchar = talentstring(42)
        ' The third tree begins at index 42, the position right after MageBl2Tal21 at 41.
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal1Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal1Ran2)
        End If
        '
        talentchar = talentstring(43)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal2Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal2Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl3Tal2Ran3)
        End If
        '
        talentchar = talentstring(44)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal3Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal3Ran2)
        End If
        '
        talentchar = talentstring(45)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal4Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal4Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl3Tal4Ran3)
        End If
        '
        talentchar = talentstring(46)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal5Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal5Ran2)
        End If
        '
        talentchar = talentstring(47)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal6Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal6Ran2)
        End If
        '
        talentchar = talentstring(48)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal7Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal7Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl3Tal7Ran3)
        End If
        '
        talentchar = talentstring(49)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal8Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal8Ran2)
        End If
        '
        talentchar = talentstring(50)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal9Ran1)
        End If
        '
        talentchar = talentstring(51)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal10Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal10Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl3Tal10Ran3)
        End If
        '
        talentchar = talentstring(52)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal11Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal11Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl3Tal11Ran3)
        End If
        '
        talentchar = talentstring(53)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal12Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal12Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl3Tal12Ran3)
        End If
        '
        talentchar = talentstring(54)
        ' Index 54 is single-rank, so only "1" adds MageBl3Tal13Ran1; any other digit leaves the
        ' list unchanged.
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal13Ran1)
        End If
        '
        talentchar = talentstring(55)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal14Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal14Ran2)
        ElseIf talentchar = "3" Then
            thistalentlist.Add(MageBl3Tal14Ran3)
        End If
        '
        talentchar = talentstring(56)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal15Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal15Ran2)
        End If
        '
        talentchar = talentstring(57)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal16Ran1)
        End If
        '
        talentchar = talentstring(58)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal17Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal17Ran2)
        End If
        '
        talentchar = talentstring(59)
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal18Ran1)
        ElseIf talentchar = "2" Then
            thistalentlist.Add(MageBl3Tal18Ran2)
        End If
        '
        talentchar = talentstring(60)
        ' Character 60 is the last position read. Characters after it are never looked at, so a
        ' longer string is accepted and only its first 61 characters matter.
        If talentchar = "1" Then
            thistalentlist.Add(MageBl3Tal19Ran1)
        End If
        ' Each collected ID becomes one entry of the form <spell>ID</spell><spec>spec</spec>, with
        ' spec copied in as given. For the example above with spec "1", the first entry is
        ' "<spell>12574</spell><spec>1</spec>". If no digit matched, the loop runs zero times and
        ' talentlist comes back unchanged.
        For Each talent As String In thistalentlist
            talentlist.Add("<spell>" + talent + "</spell>" + "<spec>" + spec + "</spec>")
        Next


        ' The method returns the caller's own list rather than a copy, so the return value and the
        ' ByRef argument are the same object. Appending to the result later also changes what the
        ' caller passed in.
        Return talentlist
    End Function
End Class

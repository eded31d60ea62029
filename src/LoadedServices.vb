' Holds two shared lists, LoadedTCP and LoadedUDP, for the whole assembly.
Option Strict On
Friend Module LoadedServices
    Public LoadedTCP, LoadedUDP As New ArrayList
End Module

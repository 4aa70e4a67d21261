''' <summary>
''' Shared types: a Karel colour list, the numeric opcodes of an instruction set, compass
''' directions, and an Instruccion record pairing one opcode with three integer operands.
''' </summary>
Public Enum ColorKarel
    AZUL
    ROJO
    VERDE
    AMARILLO
    OTRO
End Enum

''' <summary>
''' Members without an explicit value take the previous value plus one, so POP through AVANZA are
''' 1000 to 1004, and 1005 is unused because GIRAIZQ restarts at 1006.
''' </summary>
Public Enum Comandos
    POP = 1000
    PUSH
    RET
    DEBUG
    AVANZA
    APAGATE = 999
    EOP = 0
    GIRAIZQ = 1006
    COGEZUM
    DEJAZUM
    JMPREGFALSE
    JMP
    PUSHREG
    POPANDREG
    POPORREG
    NOTREG
    SIESCERO
    LOADREG
    PRECEDE
    DECREG = 1017
    SUCEDE
    LOADREG_FROMHEAP
    B_FL
    B_FB
    B_DL
    B_DB
    B_IL
    B_IB
    B_JAZ
    B_NJAZ
    B_AZELM
    B_NZELM
    B_OAN
    B_NOAN
    B_OAE
    B_NOAE
    B_OAS
    B_NOAS
    B_OAO
    B_NOAO
    POPREG
    PUSHPC
    POPPC
    [CALL]
    POP_FROMHEAP
    PUSHREG_TOHEAP
End Enum

''' <summary>
''' Each direction is a distinct power of two, so each sets its own bit.
''' </summary>
Public Enum Direccion
    NORTE = 1
    ESTE = 2
    SUR = 4
    OESTE = 8
End Enum
Public Structure Instruccion
    Public comando As Comandos
    Public P1 As Integer
    Public P2 As Integer
    Public P3 As Integer
End Structure

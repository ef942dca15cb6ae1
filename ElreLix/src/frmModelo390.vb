Imports System.Data.OleDb
Imports Spire.Pdf
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmModelo390
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtCasilla30 As TextBox
    Friend WithEvents txtCasilla29 As TextBox
    Friend WithEvents txtCasilla34 As TextBox
    Friend WithEvents txtCasilla33 As TextBox
    Friend WithEvents txtCasilla44 As TextBox
    Friend WithEvents txtCasilla43 As TextBox
    Friend WithEvents txtCasilla47 As TextBox
    ''' <summary>
    ''' From here the box names start with lowercase "txtcasilla". VB identifiers are
    ''' case-insensitive, so these share one name space with the "txtCasilla" fields above. A new
    ''' box whose name differs from an existing one only in letter case will not compile.
    ''' </summary>
    Friend WithEvents txtcasilla606 As TextBox
    Friend WithEvents txtcasilla605 As TextBox
    Friend WithEvents txtcasilla604 As TextBox
    Friend WithEvents txtcasilla603 As TextBox
    Friend WithEvents txtcasilla191 As TextBox
    Friend WithEvents txtcasilla190 As TextBox
    Friend WithEvents txtcasilla49 As TextBox
    Friend WithEvents txtcasilla48 As TextBox
    Friend WithEvents txtcasilla614 As TextBox
    Friend WithEvents txtcasilla613 As TextBox
    Friend WithEvents txtcasilla612 As TextBox
    Friend WithEvents txtcasilla611 As TextBox
    Friend WithEvents txtcasilla197 As TextBox
    Friend WithEvents txtcasilla196 As TextBox
    Friend WithEvents txtcasilla51 As TextBox
    Friend WithEvents txtcasilla50 As TextBox
    Friend WithEvents txtcasilla630 As TextBox
    Friend WithEvents txtcasilla629 As TextBox
    Friend WithEvents txtcasilla628 As TextBox
    Friend WithEvents txtcasilla627 As TextBox
    Friend WithEvents txtcasilla215 As TextBox
    Friend WithEvents txtcasilla214 As TextBox
    Friend WithEvents txtcasilla57 As TextBox
    Friend WithEvents txtcasilla56 As TextBox
    Friend WithEvents txtcasilla634 As TextBox
    Friend WithEvents txtcasilla633 As TextBox
    Friend WithEvents txtcasilla632 As TextBox
    Friend WithEvents txtcasilla631 As TextBox
    Friend WithEvents txtcasilla221 As TextBox
    Friend WithEvents txtcasilla220 As TextBox
    Friend WithEvents txtcasilla59 As TextBox
    Friend WithEvents txtcasilla58 As TextBox
    Friend WithEvents txtcasilla638 As TextBox
    Friend WithEvents txtcasilla637 As TextBox
    Friend WithEvents txtcasilla636 As TextBox
    Friend WithEvents txtcasilla635 As TextBox
    Friend WithEvents txtcasilla588 As TextBox
    Friend WithEvents txtcasilla587 As TextBox
    Friend WithEvents txtcasilla598 As TextBox
    Friend WithEvents txtcasilla597 As TextBox
    Friend WithEvents txtcasilla62 As TextBox
    Friend WithEvents txtcasilla639 As TextBox
    Friend WithEvents txtcasilla64 As TextBox
    Friend WithEvents txtcasilla65 As TextBox
    Friend WithEvents txtcasilla84 As TextBox
    Friend WithEvents txtcasilla85 As TextBox
    Friend WithEvents txtcasilla86 As TextBox
    Friend WithEvents txtcasilla95 As TextBox
    Friend WithEvents txtcasilla98 As TextBox
    Friend WithEvents txtcasilla97 As TextBox
    Friend WithEvents txtcasilla662 As TextBox
    Friend WithEvents txtcasilla99 As TextBox
    Friend WithEvents txtcasilla110 As TextBox
    Friend WithEvents txtcasilla105 As TextBox
    Friend WithEvents txtcasilla104 As TextBox
    Friend WithEvents txtcasilla108 As TextBox
    Friend WithEvents txtObligacion347 As TextBox
    Friend WithEvents txtcasilla230 As TextBox
    Friend WithEvents txtNombreRepresentante3 As TextBox
    Friend WithEvents txtNombreRepresentante2 As TextBox
    Friend WithEvents txtCifRepresentante3 As TextBox
    Friend WithEvents txtCifRepresentante2 As TextBox
    Friend WithEvents txtCifRepresentante1 As TextBox
    Friend WithEvents txtNombreRepresentante1 As TextBox
    Friend WithEvents txtcasilla103 As TextBox

    'TABLAS DEL 1 AL 6 APARTADO Nº 1 DEL MODELO 390
    Friend tbActividades As DataTable
    ''' <summary>
    ''' Like tbActividades above, every DataTable field in this class is Nothing until something
    ''' assigns it. Any member access before that throws a NullReferenceException, so a table must
    ''' be created or loaded before its section is read or filled.
    ''' </summary>
    Friend tbRepresentantes As DataTable

    'TABLAS DEL 1 AL 8 APARTADO Nº 2 DEL MODELO 390
    Friend tbIvaRepercutido As DataTable
    Friend tbAdquisicionesIntracomunitariasBienes As DataTable
    Friend tbAdquisicionesIntracomunitariasServicios As DataTable
    Friend tbOtrasOperacionIverSujetoPasivo As DataTable
    Friend tbModificacionBases As DataTable

    'TABLAS DEL 1 AL 6 DEL APARTADO Nº 3 DEL MODELO 390
    Friend tbIvaSoportado As DataTable
    Friend tbIvaSoportadoBienesInversion As DataTable
    Friend tbAdquisicionesIntracomunitariasBienesInversion As DataTable
    Friend tbCompemsacionAnoAnterior As DataTable

    'TABLAS DEL 1 AL 3 DEL APARTADO Nº 4 DEL MODELO 390
    Friend tbTotalResultadosIngresarTrimestres As DataTable
    Friend tbCompemsarDevolverUltimoPeriodo As DataTable
    Friend tbTotalOperacionesRegimenGeneral As DataTable

    'TABLAS DEL 1 AL 5 DEL APARTADO Nº 5 DEL MODELO 390
    Friend tbEntregasIntracomunitariasExentas As DataTable
    ''' <summary>
    ''' This identifier contains an accented "ó". VB accepts Unicode letters in names, but every
    ''' reference must spell that character the same way; an unaccented "o" names a different
    ''' member.
    ''' </summary>
    Friend tbExportacionesyotrasoperacionesexentasconderechoadeducción As DataTable
    Friend tbOperacionesexentassinderechoadeduccion As DataTable
    Friend tbOperacionesnosujetasporreglasdelocalizacionoconinversiondelsujetopasivo As DataTable
    Friend tbAdquisicionesinterioresexentas As DataTable

    'VARIABLES DECLARACION DEL IVA ANUAL
    'APARTADO 1 DE LA DECLARACIÓN DEL IVA ANUAL DEL MODELO 390
    Friend casilla01 As Double
    ''' <summary>
    ''' Like casilla01, each Double field here starts at 0. A box that was never assigned therefore
    ''' reads as zero, not as missing, and sums over these fields count it as 0. Each field is
    ''' stored apart from the TextBox carrying the same number. Changing one does not change the
    ''' other, so both must be updated together to stay in step.
    ''' </summary>
    Friend casilla02 As Double
    Friend casilla03 As Double
    Friend casilla04 As Double
    Friend casilla05 As Double
    Friend casilla06 As Double
    'APARTADO 2 DE LA DECLARACIÓN DEL IVA ANUAL DEL MODELO 390
    'OPERACIONES POR LAS QUE SE HAN DEVENGADO O DECLARADO DURANTE EL AÑO
    Friend casilla21 As Double
    Friend casilla22 As Double
    Friend casilla23 As Double
    Friend casilla24 As Double
    Friend casilla25 As Double
    Friend casilla26 As Double
    'OPERACIONES POR LAS QUE SE HAN DEVENGADO EN AÑOS AANTERIORES
    'PERO SE HAN DECLARADO DURANTE EL AÑO
    Friend casilla545 As Double
    Friend casilla546 As Double
    Friend casilla547 As Double
    Friend casilla548 As Double

    Friend casilla551 As Double
    Friend casilla552 As Double

    'OPERACIONES POR LAS QUE SE HA MODIFICADO LA BASE IMPONIBLE O
    'LAS CUOTAS

    Friend casilla27 As Double
    Friend casilla28 As Double
    Friend casilla29 As Double
    Friend casilla30 As Double

    Friend casilla33 As Double
    Friend casilla34 As Double
    Friend casilla35 As Double
    Friend casilla36 As Double

    Friend casilla599 As Double
    Friend casilla600 As Double
    Friend casilla601 As Double
    Friend casilla602 As Double

    'Apartado 3 DECLARACION DE IVA ANUAL DEL MODELO 390

    'CASILLAS QUE SE CORRESPONDEN CON LOS DATOS DE  LAS TABLAS  A,C,D,E
    'TABLA A CUOTAS SOPORTADAS INTERIORES
    'TABLA C ADQUISICIONES INTRACOMUNITARIAS DE BIENES
    'TABLA D OTRAS OPEACIONES POR LAS QUE EL DESTINATARIO ES EL SUJETO PASIVO
    'TABLA E MODIFICACIONES DE LA BASE IMPONIBLE
    Friend casilla43 As Double
    Friend casilla44 As Double
    Friend casilla47 As Double

    Friend casilla190 As Double
    Friend casilla191 As Double


    Friend casilla603 As Double
    Friend casilla604 As Double
    Friend casilla605 As Double
    Friend casilla606 As Double

    Friend casilla48 As Double
    Friend casilla49 As Double

    Friend casilla196 As Double
    Friend casilla197 As Double

    Friend casilla611 As Double
    Friend casilla612 As Double
    Friend casilla613 As Double
    Friend casilla614 As Double

    'CASILLAS QUE SE CORRESPONDEN CON DE LAS 
    'CASILLAS DEL IVA DEDUCIBLE
    'COMPENSACION REQUISITOS DEL RD 20/2012 

    Friend casilla50 As Double
    Friend casilla51 As Double


    Friend casilla214 As Double
    Friend casilla215 As Double

    Friend casilla627 As Double
    Friend casilla628 As Double
    Friend casilla629 As Double
    Friend casilla630 As Double


    Friend casilla56 As Double
    Friend casilla57 As Double

    Friend casilla220 As Double
    Friend casilla221 As Double

    Friend casilla631 As Double
    Friend casilla632 As Double
    Friend casilla633 As Double
    Friend casilla634 As Double


    'CASILLAS QUE SE CORRESPONDEN CON LAS TABLAS 
    'F COMPENSACION PENDIENTES AÑO ANTERIOR
    'G REGULARIZACION INVERSORES

    Friend casilla58 As Double
    Friend casilla59 As Double

    Friend casilla587 As Double
    Friend casilla588 As Double


    Friend casilla635 As Double
    Friend casilla636 As Double
    Friend casilla637 As Double
    Friend casilla638 As Double


    'CASILLAS QUE SE CORRESPONDEN CON LOS DATOS 
    'DE LAS TABLA A DETALLE DE IVA SOPORTADO EN AÑO ANTERIOR
    Friend casilla597 As Double
    Friend casilla598 As Double
    Friend casilla639 As Double


    'APARTADO 4 DE LA DECLARAION DEL IVA ANUAL DE MODELO 390

    Friend casilla62 As Double

    Friend casilla64 As Double
    Friend casilla65 As Double

    ''' <summary>
    ''' From here on the box values are Private, reachable only from this class and its other
    ''' partial parts. The casilla fields above are Friend, so any code in the assembly can read or
    ''' set them. Moving a field between the two groups changes who may write it.
    ''' </summary>
    Private casilla84 As Double
    Private casilla85 As Double
    Private casilla86 As Double
    Private casilla95 As Double

    Private casilla97 As Double
    Private casilla98 As Double

    Private casilla662 As Double
    Private casilla99 As Double
    Private casilla103 As Double
    Private casilla104 As Double
    Private casilla105 As Double
    Private casilla110 As Double

    Private casilla108 As Double

    Private casilla230 As Double

End Class

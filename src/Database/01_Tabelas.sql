-- PELVETOR: the program's tables (column prefixes: int, str, dtm, bit, flt, img; updateStamp is the rowversion)

CREATE TABLE M01_SSCC_Cab (
    intIdCabSSCC int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    bitEliminado bit NULL DEFAULT 0
)
GO

CREATE TABLE Mov_EncomendasCliente_Cab (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strNumero nvarchar(255) NULL,
    strHash nvarchar(255) NULL,
    strNumExterno nvarchar(255) NULL,
    strCodCliente nvarchar(255) NULL,
    dtmData datetime NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0
)
GO

CREATE TABLE Mov_EncomendasCliente_Estados (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intIdEstado int NULL,
    strHash nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    strObs nvarchar(max) NULL
)
GO

CREATE TABLE Mov_EncomendasCliente_Lin (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    fltQtd float NULL,
    fltQtdAnulada float NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    intPosicao int NULL,
    strCodEmp nvarchar(255) NULL,
    strHashCab nvarchar(255) NULL,
    strCodArtigo nvarchar(255) NULL,
    strDescricaoArtigo nvarchar(255) NULL,
    strCodUnidade nvarchar(255) NULL,
    dtmDataEntrega datetime NULL
)
GO

CREATE TABLE Mov_EncomendasFornecedor_Cab (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strNumero nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    updateStamp rowversion,
    bitAnulado bit NULL DEFAULT 0,
    dtmDataAnulado datetime NULL,
    strUserAnulado nvarchar(255) NULL,
    strHash nvarchar(255) NULL,
    strObs nvarchar(max) NULL,
    strUserRegisto nvarchar(255) NULL,
    strCodFornecedor nvarchar(255) NULL,
    strNomeFornecedor nvarchar(255) NULL,
    strNumExterno nvarchar(255) NULL,
    dtmData datetime NULL,
    dtmDataEntregaPrevista datetime NULL,
    intIdEstado int NULL,
    strPropostaFornecedor nvarchar(255) NULL,
    strCodMoeda nvarchar(255) NULL,
    strNomeMoeda nvarchar(255) NULL,
    fltCambio float NULL,
    intContrato int NULL,
    intDiasPag int NULL,
    strCondicaoPag nvarchar(255) NULL,
    strMeioPag nvarchar(255) NULL,
    strPedidoCotacao nvarchar(255) NULL,
    fltTotal float NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitSatisfeita bit NULL DEFAULT 0,
    dtmDataSatisfeito datetime NULL,
    strUserSatisfeito nvarchar(255) NULL
)
GO

CREATE TABLE Mov_EncomendasFornecedor_Estados (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intIdEstado int NULL,
    strObs nvarchar(max) NULL,
    strHash nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Mov_EncomendasFornecedor_Lin (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    intLinha int NULL,
    updateStamp rowversion,
    intPosicao int NULL,
    strCodArtigo nvarchar(255) NULL,
    strDescricaoArtigo nvarchar(255) NULL,
    strDescricaoComplementar nvarchar(255) NULL,
    strCodUnidade nvarchar(255) NULL,
    intCasasDecimaisUN int NULL,
    fltQtd float NULL,
    fltQtdAnulada float NULL,
    fltPrecoUnitario float NULL,
    fltDesconto float NULL,
    fltDescontoValor float NULL,
    strCodIVA nvarchar(255) NULL,
    fltIVA float NULL,
    fltTotalLinha float NULL,
    dtmDataEntrega datetime NULL,
    strRequisicao nvarchar(255) NULL,
    strRequisitante nvarchar(255) NULL,
    bitParcial bit NULL DEFAULT 0,
    fltQtdRequisitada float NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    intPosicaoOriginal int NULL,
    strCodCategoria nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    strHashCab nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    fltQtdOriginal float NULL
)
GO

CREATE TABLE Mov_EncomendasFornecedor_Lin_Detalhes (
    fltQtd float NULL,
    fltD1 float NULL,
    fltD2 float NULL,
    fltD3 float NULL,
    fltD4 float NULL,
    fltD5 float NULL,
    fltD6 float NULL,
    fltD7 float NULL,
    strNumDoc nvarchar(255) NULL,
    intLinha int NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Mov_EntradasFornecedor_Cab (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strNumDocumentoExterno nvarchar(255) NULL,
    strHash nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strCodEmp nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strNumero nvarchar(255) NULL,
    strCodFornecedor nvarchar(255) NULL,
    strNomeFornecedor nvarchar(255) NULL,
    dtmData datetime NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Mov_EntradasFornecedor_Lin (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strHashCab nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    fltQtd float NULL,
    strCodUnidade nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strLocalizacao nvarchar(255) NULL,
    dtmDataConferido datetime NULL,
    dtmDataValidado datetime NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strNumeroEnc nvarchar(255) NULL,
    intPosicaoEnc int NULL,
    strCodArtigo nvarchar(255) NULL,
    strDescricaoArtigo nvarchar(255) NULL,
    strSSCC nvarchar(255) NULL,
    bitConferido bit NULL DEFAULT 0,
    bitValidado bit NULL DEFAULT 0,
    strSSCCOrigem nvarchar(255) NULL,
    bitSSCCLogistico bit NULL DEFAULT 0
)
GO

CREATE TABLE Mov_Ordens_Outros (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strHash nvarchar(255) NULL,
    strMaquina nvarchar(255) NULL,
    dtmDataInicio datetime NULL,
    dtmDataFim datetime NULL,
    strDescricao nvarchar(255) NULL,
    strNotas nvarchar(max) NULL,
    updateStamp rowversion,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0
)
GO

CREATE TABLE Mov_Ordens_Producao (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strHashOrdem nvarchar(255) NULL,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    dtmInicioSetup datetime NULL,
    dtmFimSetup datetime NULL,
    dtmInicioProducao datetime NULL,
    dtmFimProducao datetime NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    strSubUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    strSubUserAlteracao nvarchar(255) NULL
)
GO

CREATE TABLE Mov_OrdensFabrico_Cab (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strHash nvarchar(255) NULL,
    bitAnulado bit NULL DEFAULT 0,
    dtmDataInicio datetime NULL,
    strNumExterno nvarchar(255) NULL,
    bitPulmao bit NULL DEFAULT 0,
    strCodCliente nvarchar(255) NULL,
    strDocMontagem nvarchar(255) NULL,
    strCodArtigo nvarchar(255) NULL,
    strCodMolde nvarchar(255) NULL,
    strObs nvarchar(max) NULL,
    strNotas nvarchar(max) NULL,
    fltQtd float NULL,
    intCavidades int NULL,
    fltPesoMoldacao float NULL,
    intInspecoes int NULL,
    strMaoRobot nvarchar(255) NULL,
    intCiclos int NULL,
    fltTempoCiclo float NULL,
    strTipoCiclo nvarchar(255) NULL,
    fltOperadores float NULL,
    bitCativo bit NULL DEFAULT 0,
    bitTrabalhaFds bit NULL DEFAULT 0,
    bitTrabalhaFerias bit NULL DEFAULT 0,
    bitTrabalhaPontes bit NULL DEFAULT 0,
    bitTrabalhaFeriados bit NULL DEFAULT 0,
    dtmDataLimite datetime NULL,
    intDuracaoTicks bigint NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    dtmDataAnulacao datetime NULL,
    strUserAnulacao nvarchar(255) NULL,
    dtmData datetime NULL,
    strNumero nvarchar(255) NULL,
    strMaquina nvarchar(255) NULL,
    dtmDataFim datetime NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    updateStamp rowversion,
    dtmDataUltAltPlaneamento datetime NULL,
    strUserUltAltPlaneamento nvarchar(255) NULL
)
GO

CREATE TABLE Mov_OrdensFabrico_Compostos (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strArtigo nvarchar(255) NULL,
    strComponente nvarchar(255) NULL,
    strTipoComponente nvarchar(255) NULL,
    strDescricaoComponente nvarchar(255) NULL,
    fltQtd float NULL,
    fltPercentagem float NULL,
    fltPreco float NULL,
    strCodUnidade nvarchar(255) NULL,
    bitEstufa bit NULL DEFAULT 0,
    fltEstufaTemperatura float NULL,
    intEstufaTempo int NULL,
    strObservacoes nvarchar(max) NULL,
    strMolde nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Mov_OrdensFabrico_Consumos (
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strArtigo nvarchar(255) NULL,
    strComponente nvarchar(255) NULL,
    strTipoComponente nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    fltPercentagem float NULL,
    fltQtd float NULL,
    fltQtdTotal float NULL
)
GO

CREATE TABLE Mov_OrdensFabrico_Estados (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intIdEstado int NULL,
    strObs nvarchar(max) NULL,
    strHash nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Mov_OrdensFabrico_Formula (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strComponente nvarchar(255) NULL,
    strTipoComponente nvarchar(255) NULL,
    strDescricaoComponente nvarchar(255) NULL,
    fltPercentagem float NULL,
    bitEstufar bit NULL DEFAULT 0,
    fltEstufarTemp float NULL,
    intEstufarDuracao int NULL,
    fltQtdNecessaria float NULL,
    updateStamp rowversion,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Mov_OrdensFabrico_Interrupcoes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strHashOF nvarchar(255) NULL,
    strHash nvarchar(255) NULL,
    intInterrupcao int NULL,
    dtmDataInicio datetime NULL,
    dtmDataFim datetime NULL,
    strObs nvarchar(max) NULL,
    intDuracaoTicks bigint NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL
)
GO

CREATE TABLE Mov_OrdensFabrico_Lin (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strArtigo nvarchar(255) NULL,
    bitSelecionado bit NULL DEFAULT 0,
    strDescricaoArtigo nvarchar(255) NULL,
    strHashCab nvarchar(255) NULL,
    fltQtd float NULL,
    intCavidades int NULL,
    fltPesoMoldacao float NULL,
    intCiclos int NULL,
    strObsInternas nvarchar(max) NULL,
    strObsExternas nvarchar(max) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    bitIncompativel bit NULL DEFAULT 0,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitAnulado bit NULL DEFAULT 0,
    dtmDataAnulacao datetime NULL,
    strUserAnulacao nvarchar(255) NULL
)
GO

CREATE TABLE Mov_OrdensMontagem_Arvore (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strCodArtigo nvarchar(255) NULL,
    strCodComposto nvarchar(255) NULL,
    strOperacao nvarchar(255) NULL,
    intIdArtigo int NULL,
    intIdComposto int NULL,
    strHashCab nvarchar(255) NULL,
    strNomeComposto nvarchar(255) NULL,
    bitIndependente bit NULL DEFAULT 0,
    fltQtdNecessaria float NULL,
    fltQtdStock float NULL,
    fltQtdFalta float NULL,
    fltQtdProduzir float NULL,
    dtmDataQtds datetime NULL,
    fltPessoas float NULL,
    intTempoSetup int NULL,
    fltQtdMinRent float NULL,
    fltCustoOperacao float NULL,
    fltTempoPeca float NULL,
    bitExterno bit NULL DEFAULT 0,
    strObsInternas nvarchar(max) NULL,
    strObsExternas nvarchar(max) NULL,
    bitSelecionada bit NULL DEFAULT 0,
    updateStamp rowversion,
    strHashIndependente nvarchar(255) NULL,
    strNrDocIndependente nvarchar(255) NULL,
    fltFator float NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL
)
GO

CREATE TABLE Mov_OrdensMontagem_ArvoreFormula (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strCodArtigo nvarchar(255) NULL,
    strCodComposto nvarchar(255) NULL,
    strOperacao nvarchar(255) NULL,
    intIdArtigo int NULL,
    intIdComposto int NULL,
    strNomeComposto nvarchar(255) NULL,
    fltFator float NULL,
    fltQtd float NULL,
    fltQtdNecessaria float NULL,
    fltQtdStock float NULL,
    fltQtdFalta float NULL,
    dtmDataQtds datetime NULL,
    bitProduzidoLinha bit NULL DEFAULT 0,
    updateStamp rowversion,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Mov_OrdensMontagem_Cab (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strHash nvarchar(255) NULL,
    bitAnulado bit NULL DEFAULT 0,
    dtmDataInicio datetime NULL,
    strNumero nvarchar(255) NULL,
    strNumExterno nvarchar(255) NULL,
    strCodCliente nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    dtmData datetime NULL,
    intNumero int NULL,
    bitPulmao bit NULL DEFAULT 0,
    bitGeradoAutomaticamente bit NULL DEFAULT 0,
    strHashDocOriginal nvarchar(255) NULL,
    strCodArtigo nvarchar(255) NULL,
    fltQtdProduzir float NULL,
    strObs nvarchar(max) NULL,
    strNotas nvarchar(max) NULL,
    bitCativo bit NULL DEFAULT 0,
    bitTrabalhaFds bit NULL DEFAULT 0,
    bitTrabalhaFerias bit NULL DEFAULT 0,
    bitTrabalhaPontes bit NULL DEFAULT 0,
    bitTrabalhaFeriados bit NULL DEFAULT 0,
    intDuracaoTicks bigint NULL,
    strUserRegisto nvarchar(255) NULL,
    fltOperadores float NULL,
    bitPlaneamentoSimplificado bit NULL DEFAULT 0,
    dtmDataLimite datetime NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataAnulacao datetime NULL,
    strUserAnulacao nvarchar(255) NULL,
    strMaquina nvarchar(255) NULL,
    dtmDataFim datetime NULL,
    updateStamp rowversion,
    dtmDataUltAltPlaneamento datetime NULL,
    strUserUltAltPlaneamento nvarchar(255) NULL
)
GO

CREATE TABLE Mov_OrdensMontagem_Consumos (
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strArtigo nvarchar(255) NULL,
    strComposto nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    fltQtd float NULL
)
GO

CREATE TABLE Mov_OrdensMontagem_Estados (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intIdEstado int NULL,
    strObs nvarchar(max) NULL,
    strHash nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Mov_OrdensMontagem_Interrupcoes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strHashOM nvarchar(255) NULL,
    strHash nvarchar(255) NULL,
    intInterrupcao int NULL,
    dtmDataInicio datetime NULL,
    dtmDataFim datetime NULL,
    strObs nvarchar(max) NULL,
    intDuracaoTicks bigint NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL
)
GO

CREATE TABLE Mov_PedidosCotacao_Cab (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strNumero nvarchar(255) NULL,
    dtmData datetime NULL,
    strObs nvarchar(max) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    updateStamp rowversion
)
GO

CREATE TABLE Mov_PedidosCotacao_Cotacoes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodFornecedor nvarchar(255) NULL,
    strNumPedidoCot nvarchar(255) NULL,
    bitDetalhe bit NULL DEFAULT 0,
    strCodArtigo nvarchar(255) NULL,
    strDescArtigo nvarchar(255) NULL,
    fltQtdUn float NULL,
    fltD1 float NULL,
    fltD2 float NULL,
    fltD3 float NULL,
    fltD4 float NULL,
    fltD5 float NULL,
    fltD6 float NULL,
    fltD7 float NULL,
    strNomeD1 nvarchar(255) NULL,
    strNomeD2 nvarchar(255) NULL,
    strNomeD3 nvarchar(255) NULL,
    strNomeD4 nvarchar(255) NULL,
    strNomeD5 nvarchar(255) NULL,
    strNomeD6 nvarchar(255) NULL,
    strNomeD7 nvarchar(255) NULL,
    fltQtdConsumo float NULL,
    strObservacoes nvarchar(max) NULL,
    fltValor float NULL,
    dtmDataEntrega datetime NULL,
    bitAdjudicado bit NULL DEFAULT 0,
    strNumEncFornecedor nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Mov_PedidosCotacao_Estados (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intIdEstado int NULL,
    strNumDoc nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    strObs nvarchar(max) NULL
)
GO

CREATE TABLE Mov_PedidosCotacao_Fornecedores (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strNumDoc nvarchar(255) NULL,
    strCodFornecedor nvarchar(255) NULL,
    strNomeFornecedor nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL
)
GO

CREATE TABLE Mov_PedidosCotacao_Lin (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intPosicao int NULL,
    strNumero nvarchar(255) NULL,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strNumeroCab nvarchar(255) NULL,
    strNumDocRequisicao nvarchar(255) NULL,
    intPosDocRequisicao int NULL,
    strCodArtigo nvarchar(255) NULL,
    strDescArtigo nvarchar(255) NULL,
    strCodFamilia nvarchar(255) NULL,
    strDescFamilia nvarchar(255) NULL,
    fltQtd float NULL,
    strCodUnidade nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Mov_PedidosCotacao_Lin_Detalhes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intLinha int NULL,
    strNumero nvarchar(255) NULL,
    intPosicao int NULL,
    fltQtd float NULL,
    fltD1 float NULL,
    fltD2 float NULL,
    fltD3 float NULL,
    fltD4 float NULL,
    fltD5 float NULL,
    fltD6 float NULL,
    fltD7 float NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Mov_PlaneamentoSimplificado (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strNumeroDoc nvarchar(255) NULL,
    strHashDoc nvarchar(255) NULL,
    strPostoTrabalho nvarchar(255) NULL,
    fltQtdProduzir float NULL,
    fltQtdProduzida float NULL,
    bitConcluido bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Mov_RequisicoesPedidoCotacao_Cab (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strNumero nvarchar(255) NULL,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    dtmData datetime NULL,
    strNumDocDestino nvarchar(255) NULL,
    intPosDocDestino int NULL,
    strObs nvarchar(max) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    updateStamp rowversion
)
GO

CREATE TABLE Mov_RequisicoesPedidoCotacao_Estados (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intIdEstado int NULL,
    strNumDoc nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    strObs nvarchar(max) NULL
)
GO

CREATE TABLE Mov_RequisicoesPedidoCotacao_Lin (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intPosicao int NULL,
    strNumero nvarchar(255) NULL,
    strCodEmp nvarchar(255) NULL,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strCodArtigo nvarchar(255) NULL,
    strDescArtigo nvarchar(255) NULL,
    fltQtd float NULL,
    strUnidade nvarchar(255) NULL,
    dtmDataLimite datetime NULL,
    strNumDocPedCotacao nvarchar(255) NULL,
    strCodPai nvarchar(255) NULL,
    strNumDocEncomenda nvarchar(255) NULL,
    intPosDocEncomenda int NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Mov_RequisicoesPedidoCotacao_Lin_Detalhes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intLinha int NULL,
    strNumero nvarchar(255) NULL,
    intPosicao int NULL,
    fltQtd float NULL,
    fltD1 float NULL,
    fltD2 float NULL,
    fltD3 float NULL,
    fltD4 float NULL,
    fltD5 float NULL,
    fltD6 float NULL,
    fltD7 float NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Mov_SSCC_Cab (
    intIdCabSSCC int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    fltQtdReservada float NULL,
    strIA_00_SSCC nvarchar(255) NULL,
    strCodArmazem nvarchar(255) NULL,
    fltQuantidadeInicial float NULL,
    strArtigoCodigo nvarchar(255) NULL,
    strArtigoDescricao nvarchar(255) NULL,
    StrTamanho nvarchar(255) NULL,
    dtmDataMovimento datetime NULL,
    strIA_01_GTIN nvarchar(255) NULL,
    strIA_02_EAN nvarchar(255) NULL,
    strIA_10_Lote nvarchar(255) NULL,
    fltQuantidadeRecepcionada float NULL,
    fltQtdActual float NULL,
    fltPeso float NULL,
    strModulo nvarchar(255) NULL,
    bitSSCCMisto bit NULL DEFAULT 0,
    strObs nvarchar(max) NULL,
    StrCarro nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUser nvarchar(255) NULL,
    strCPU_ID nvarchar(255) NULL,
    strMacAddress nvarchar(255) NULL,
    strCodLocalizacao nvarchar(255) NULL,
    bitSSCCLogistico bit NULL DEFAULT 0,
    bitImportado bit NULL DEFAULT 0,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmInicioProducao datetime NULL,
    dtmFimProducao datetime NULL,
    bitFechado bit NULL DEFAULT 0,
    strSSCCLogistica nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    StrPeça nvarchar(255) NULL
)
GO

CREATE TABLE Mov_SSCC_Dimensoes (
    strSSCC nvarchar(255) NULL,
    strCodArtigo nvarchar(255) NULL,
    strCodFormato nvarchar(255) NULL,
    strCodDimensao nvarchar(255) NULL,
    intNumDimensao int NULL,
    fltValor float NULL,
    strCodUnidade nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Mov_SSCC_Estados (
    strSSCC nvarchar(255) NULL,
    intEstado int NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Mov_SSCC_Lin (
    intM2003IdCabSSCC int NULL,
    strM2003SSCCCab nvarchar(255) NULL,
    intM2004NumItem int NULL,
    strM2004SSCCOrigem nvarchar(255) NULL,
    strM2004CodArtigo nvarchar(255) NULL,
    strM2004Lote nvarchar(255) NULL,
    fltM2004Quantidade float NULL,
    dtmM2004DataRegisto datetime NULL,
    strM2004User nvarchar(255) NULL
)
GO

CREATE TABLE Mov_TiposInterrupcao (
    Codigo nvarchar(255) NULL,
    Descricao nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Anexos (
    strPath nvarchar(255) NULL,
    strCodArtigo nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    strTipo nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE()
)
GO

CREATE TABLE Tbl_Armazens (
    IntId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    StrCodigo nvarchar(255) NULL,
    StrDescricao nvarchar(255) NULL,
    BitRececao bit NULL DEFAULT 0,
    StrLocalizacaoRececao nvarchar(255) NULL,
    strCodigoERP nvarchar(255) NULL,
    intEstadoNecessario int NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (StrCodigo)
)
GO

CREATE TABLE Tbl_Armazens_Estantes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodEstante nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (strCodEstante)
)
GO

CREATE TABLE Tbl_Armazens_Posicoes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodPosicao nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (strCodPosicao)
)
GO

CREATE TABLE Tbl_ArmazensLocalizacoes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    StrEstante nvarchar(255) NULL,
    StrCodArmazem nvarchar(255) NULL,
    StrPosicao nvarchar(255) NULL,
    IntNivel int NULL,
    StrCodigo nvarchar(255) NULL,
    intQtdDimensoes int NULL,
    bitPushBack bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (StrCodigo)
)
GO

CREATE TABLE Tbl_Artigos (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodArtigo nvarchar(255) NULL,
    strNomeArtigo nvarchar(255) NULL,
    bitInativo bit NULL DEFAULT 0,
    strCodUnidade nvarchar(255) NULL,
    strCodUnidadeVenda nvarchar(255) NULL,
    strCodUnidadeCompra nvarchar(255) NULL,
    strFormato nvarchar(255) NULL,
    strCodIVA nvarchar(255) NULL,
    strTipoArtigo nvarchar(255) NULL,
    strFamilia nvarchar(255) NULL,
    intEntidadeFornecedora int NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    fltPrecoUnitario float NULL,
    fltPrecoCompra float NULL,
    fltIVA float NULL,
    fltPVP1 float NULL,
    fltPVP2 float NULL,
    fltPVP3 float NULL,
    strAbreviatura nvarchar(255) NULL,
    strObs nvarchar(max) NULL,
    strCodBarras nvarchar(255) NULL,
    bitDispCompra bit NULL DEFAULT 0,
    bitDispVenda bit NULL DEFAULT 0,
    bitDispMontagem bit NULL DEFAULT 0,
    bitDispFabrico bit NULL DEFAULT 0,
    strArmazemRececao nvarchar(255) NULL,
    strTipoComponente nvarchar(255) NULL,
    strColoracao nvarchar(255) NULL,
    strCor nvarchar(255) NULL,
    fltCorPercentagem float NULL,
    fltStockMinimo float NULL,
    bitValidado bit NULL DEFAULT 0,
    strMaterial nvarchar(255) NULL,
    strTipoMaterial nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataInativo datetime NULL,
    strUserInativo nvarchar(255) NULL,
    fltPrecoCompraUltimo float NULL,
    strLocalizacao nvarchar(255) NULL,
    UNIQUE (strCodArtigo)
)
GO

CREATE TABLE Tbl_Artigos_Categorias (
    IntId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    StrCodigo nvarchar(255) NULL,
    StrDescricao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (StrCodigo)
)
GO

CREATE TABLE Tbl_Artigos_Compostos (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strOperacao nvarchar(255) NULL,
    strCodArtigo nvarchar(255) NULL,
    strCodComposto nvarchar(255) NULL,
    intTipo int NULL,
    bitEliminado bit NULL DEFAULT 0,
    fltQtd float NULL,
    strMolde nvarchar(255) NULL,
    fltPessoas float NULL,
    fltTempoPeca float NULL,
    fltCiclos float NULL,
    fltPeso float NULL,
    intCavidades int NULL,
    fltPrecoUnitario float NULL,
    strMaoRobot nvarchar(255) NULL,
    strTipoCiclo nvarchar(255) NULL,
    bitExterno bit NULL DEFAULT 0,
    intTempoSetup int NULL,
    fltQtdMinRentavel float NULL,
    fltQtdPercentagem float NULL,
    fltPesoMoldacao float NULL,
    bitEstufa bit NULL DEFAULT 0,
    fltEstufaTemperatura float NULL,
    intEstufaTempo int NULL,
    strObservacoes nvarchar(max) NULL,
    fltPesoArtigoPorCavidade float NULL,
    fltPesoJitoPorCavidade float NULL,
    intQtdPecas int NULL,
    strRep nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Artigos_Compostos_Corte (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intIdArtigoCompDim int NULL,
    strNumRequisicao nvarchar(255) NULL,
    dtmDataLimite datetime NULL,
    strNumEncomenda nvarchar(255) NULL,
    intPosEncomenda int NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Artigos_Compostos_Corte_SSCC (
    strSSCC nvarchar(255) NULL,
    intIdArtigoCompCorte int NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Artigos_Compostos_Dimensoes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodArtigo nvarchar(255) NULL,
    strCodComposto nvarchar(255) NULL,
    fltQtd float NULL,
    fltDim1 float NULL,
    fltDim2 float NULL,
    fltDim3 float NULL,
    fltDim4 float NULL,
    fltDim5 float NULL,
    fltDim6 float NULL,
    fltDim7 float NULL,
    intIdComposto int NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Artigos_Dimensoes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodArtigo nvarchar(255) NULL,
    intNumDimensao int NULL,
    strCodFormato nvarchar(255) NULL,
    strCodDimensao nvarchar(255) NULL,
    strDescDimensao nvarchar(255) NULL,
    fltValor float NULL,
    bitStock bit NULL DEFAULT 0,
    bitVariavel bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Artigos_Embalamento (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodEmb nvarchar(255) NULL,
    strCodTipoEmb nvarchar(255) NULL,
    strCodArtigo nvarchar(255) NULL,
    fltCapacidade float NULL,
    strObservacoes nvarchar(max) NULL,
    bitEtiquetas bit NULL DEFAULT 0,
    bitLogistico bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Cavidades (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    bitInativo bit NULL DEFAULT 0,
    intUtilizado int NULL,
    intTotal int NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataInativo datetime NULL,
    strUserInativo nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_Coloracoes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    bitAnulado bit NULL DEFAULT 0,
    strDescricao nvarchar(255) NULL,
    strPantone nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataAnulacao datetime NULL,
    strUserAnulacao nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_Dimensoes (
    strCodUnidade nvarchar(255) NULL,
    strCodigo nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    bitFixa bit NULL DEFAULT 0,
    bitVariavel bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Embalamento_Tipos (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strDescricao nvarchar(255) NULL,
    strCodigo nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Embalamentos (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    strTipo nvarchar(255) NULL,
    bitInterno bit NULL DEFAULT 0,
    bitExterno bit NULL DEFAULT 0,
    bitEliminado bit NULL DEFAULT 0,
    strObs nvarchar(max) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_Equipamentos (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strDescricao nvarchar(255) NULL,
    strCodigo nvarchar(255) NULL,
    bitInativo bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_Estados (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strDescricao nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Excecoes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    dtmDataInicio datetime NULL,
    dtmDataFim datetime NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_Folgas (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strHash nvarchar(255) NULL,
    intLabel int NULL,
    intTipo int NULL,
    dtmDataInicio datetime NULL,
    dtmDataFim datetime NULL,
    strAssunto nvarchar(255) NULL,
    strLocalizacao nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    intStatus int NULL,
    strRecurrenceInfo nvarchar(max) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Formatos (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    imgImagem varbinary(max) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_Formatos_Dimensoes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodDimensao nvarchar(255) NULL,
    intNumDimensao int NULL,
    strDescDimensao nvarchar(255) NULL,
    bitVariavel bit NULL DEFAULT 0,
    strCodFormato nvarchar(255) NULL,
    strFormula nvarchar(max) NULL,
    bitFixa bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Horario_Turno (
    strCod_Tur nvarchar(255) NULL,
    strCod_Hor nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Horarios (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_Impressao (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodImpressao nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_MaosRobot (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_Mapas_Colunas_Identificadoras (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intIdMapa int NULL,
    strNomeColuna nvarchar(255) NULL,
    strNomeFormulario nvarchar(255) NULL,
    strUserRegisto nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserAlteracao nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    bitEliminado bit NULL DEFAULT 0
)
GO

CREATE TABLE Tbl_Mapas_Filtros (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strNomeFiltro nvarchar(255) NULL,
    strNomeColuna nvarchar(255) NULL,
    strTipoColuna nvarchar(255) NULL,
    bitObrigatorio bit NULL DEFAULT 0,
    intIdMapa int NULL,
    strUserRegisto nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserAlteracao nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    bitEliminado bit NULL DEFAULT 0
)
GO

CREATE TABLE Tbl_Mapas_Listagens (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strFamiliaMapa nvarchar(255) NULL,
    strNomeMapa nvarchar(255) NULL,
    strQuery nvarchar(max) NULL,
    strColunaIdentificadora nvarchar(255) NULL,
    strFormulario nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Mapas_Perfis (
    intIdMapa int NULL,
    intIdPerfil int NULL
)
GO

CREATE TABLE Tbl_Mapas_Vistas (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strFamiliaMapa nvarchar(255) NULL,
    strNomeMapa nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    strUser nvarchar(255) NULL,
    strStreamSettings nvarchar(max) NULL,
    strFiltroAplicado nvarchar(max) NULL
)
GO

CREATE TABLE Tbl_Maquina_Excecao (
    strCod_Excecao nvarchar(255) NULL,
    strCod_Maq nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Maquina_Horario (
    strCod_Hor nvarchar(255) NULL,
    dtmDataInicio datetime NULL,
    strCod_Maq nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Maquinas (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodMaquina nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    intIdOperacao int NULL,
    bitDisponivel bit NULL DEFAULT 0,
    strCodigo nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    intTipo int NULL,
    intOrdem int NULL,
    bitRobot bit NULL DEFAULT 0,
    fltTonelagem float NULL,
    strArmazem nvarchar(255) NULL,
    strLocalizacao nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    bitSinoticos bit NULL DEFAULT 0,
    intHorasMediaMensal int NULL,
    fltCustoHora float NULL,
    fltCustoInicial float NULL,
    strMarca nvarchar(255) NULL,
    strModelo nvarchar(255) NULL,
    strCurso nvarchar(255) NULL,
    strObs nvarchar(max) NULL,
    strEmpresa nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Materiais (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_Materiais_Tipos (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strMaterial nvarchar(255) NULL,
    strCodigo nvarchar(255) NULL,
    fltDensidade float NULL,
    strDescricao nvarchar(255) NULL,
    bitDefault bit NULL DEFAULT 0,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Moldes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    fltCiclos float NULL,
    fltPeso float NULL,
    fltPesoMoldacao float NULL,
    fltPesoJito float NULL,
    intCavidade int NULL,
    fltTempoCiclo float NULL,
    strObs nvarchar(max) NULL,
    strLayout nvarchar(255) NULL,
    strCliente nvarchar(255) NULL,
    strRefCliente nvarchar(255) NULL,
    strCodArtigo nvarchar(255) NULL,
    fltMaoObra float NULL,
    intTempoMontagem int NULL,
    intTempoDesmontagem int NULL,
    fltCustoSetup float NULL,
    bitInjetorRotativo bit NULL DEFAULT 0,
    strFornecedor nvarchar(255) NULL,
    strRefFornecedor nvarchar(255) NULL,
    strCentroDatador nvarchar(255) NULL,
    strMarca nvarchar(255) NULL,
    bitBiInjecao bit NULL DEFAULT 0,
    bitDatador bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_Moldes_MaosRobot (
    strMaoRobot nvarchar(255) NULL,
    strMolde nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Moldes_Maquina (
    strMolde nvarchar(255) NULL,
    strMaquina nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Moldes_TiposCiclo (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    bitInativo bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataInativo datetime NULL,
    strUserInativo nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_MotivosInterrupcao (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Notificacoes (
    strCodNotificacao nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    strFormAcao nvarchar(255) NULL,
    strTipoAcao nvarchar(255) NULL,
    strUtilizador nvarchar(255) NULL,
    dtmDate datetime NULL
)
GO

CREATE TABLE Tbl_Operacoes (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodOperacao nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    strCodigo nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    fltPessoas float NULL,
    fltTempoPeca float NULL,
    bitExterno bit NULL DEFAULT 0,
    intTempoSetup int NULL,
    fltQtdMinRentavel float NULL,
    intSeccao int NULL,
    strCorFundo nvarchar(255) NULL,
    strCorTexto nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_Operacoes_Equipamentos (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strArtigo nvarchar(255) NULL,
    strOperacao nvarchar(255) NULL,
    strEquipamento nvarchar(255) NULL,
    fltQtd float NULL,
    bitExclusivo bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_OrdensFabrico_Embalamento (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strCodEmb nvarchar(255) NULL,
    strCodArtigo nvarchar(255) NULL,
    strCodTipoEmb nvarchar(255) NULL,
    strHashOF nvarchar(255) NULL,
    fltCapacidade float NULL,
    strObservacoes nvarchar(max) NULL,
    bitEtiquetas bit NULL DEFAULT 0,
    bitLogistico bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_OrdensMontagem_Embalamento (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strTipoDoc nvarchar(255) NULL,
    strAno nvarchar(255) NULL,
    intNumero int NULL,
    strCodEmb nvarchar(255) NULL,
    strCodOperacao nvarchar(255) NULL,
    strCodTipoEmb nvarchar(255) NULL,
    strHashOM nvarchar(255) NULL,
    fltCapacidade float NULL,
    strObservacoes nvarchar(max) NULL,
    bitEtiquetas bit NULL DEFAULT 0,
    bitLogistico bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Planeamento_Historico (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intAno int NULL,
    intNrSemana int NULL,
    intVersao int NULL,
    strNumero nvarchar(255) NULL,
    bitInterrupcao bit NULL DEFAULT 0,
    strHash nvarchar(255) NULL,
    strCodArtigo nvarchar(255) NULL,
    strCodMolde nvarchar(255) NULL,
    strNotas nvarchar(max) NULL,
    intNrArtigos int NULL,
    fltQtd float NULL,
    fltQtdProduzida float NULL,
    intCiclos int NULL,
    fltTempoCiclo float NULL,
    strMaquina nvarchar(255) NULL,
    dtmDataInicio datetime NULL,
    dtmDataFim datetime NULL,
    dtmDataLimite datetime NULL,
    bitTrabalhaFds bit NULL DEFAULT 0,
    bitTrabalhaFerias bit NULL DEFAULT 0,
    bitTrabalhaPontes bit NULL DEFAULT 0,
    bitTrabalhaFeriados bit NULL DEFAULT 0,
    intDuracaoTicks bigint NULL,
    fltOperadores float NULL,
    fltCadencia float NULL,
    fltCadenciaMinima float NULL,
    strMateria nvarchar(255) NULL,
    intQuebras int NULL,
    fltEficiencia float NULL,
    fltRejeicao float NULL,
    intCodTipoInterrupcao int NULL,
    dtmInicioSetup datetime NULL,
    dtmFimSetup datetime NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Series_OF (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodOF nvarchar(255) NULL,
    strDescricaoOF nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_TiposComponente (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    bitInativo bit NULL DEFAULT 0,
    bitCalculoPercentagem bit NULL DEFAULT 0,
    bitMatPrima bit NULL DEFAULT 0,
    bitEmbalamento bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataInativo datetime NULL,
    strUserInativo nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_TiposComponente_Categoria (
    strCategoria nvarchar(255) NULL,
    strTipoComponente nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_TiposDocumentos (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strAbreviatura nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    bitDispEncomendas bit NULL DEFAULT 0,
    bitDispCompras bit NULL DEFAULT 0,
    bitDefault bit NULL DEFAULT 0,
    bitDispPlanFabrico bit NULL DEFAULT 0,
    intEntidade int NULL,
    intIdEstadoInicial int NULL,
    intIdEstadoCancelado int NULL,
    intIdEstadoFechado int NULL,
    intIdEstadoRececionadoParcialmente int NULL,
    intIdEstadoRececionadoTotalmente int NULL,
    intIdEstadoExpedidoParc int NULL,
    intIdEstadoExpedidoTot int NULL,
    intIdEstadoPlaneado int NULL,
    intIdEstadoEmProducao int NULL,
    intIdEstadoProducaoInterrompida int NULL,
    bitDispVendas bit NULL DEFAULT 0,
    bitDispFabrico bit NULL DEFAULT 0,
    bitDispMontagem bit NULL DEFAULT 0,
    bitDispRequisicoes bit NULL DEFAULT 0,
    bitDispPedidosCotacao bit NULL DEFAULT 0,
    bitDefaultDepOFOM bit NULL DEFAULT 0,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    bitDefaultIndepOFOM bit NULL DEFAULT 0,
    bitPermiteCriacaoOF bit NULL DEFAULT 0,
    bitPermiteGravarERPSemConferir bit NULL DEFAULT 0,
    intCasasDecimaisValorLinha int NULL,
    intCasasDecimaisValorTotal int NULL,
    intCasasDecimaisQtd int NULL,
    intCasasDecimaisPerc int NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    UNIQUE (strAbreviatura)
)
GO

CREATE TABLE Tbl_TiposDocumentos_Estados (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strTipoDoc nvarchar(255) NULL,
    strEstado nvarchar(255) NULL,
    bitAtivo bit NULL DEFAULT 0,
    intOrdem int NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_TiposEntidades (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intCodigo int NULL,
    strNome nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_TiposEntidades_Fornecedoras (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strNome nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_TiposMatPrima (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodMateria nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_TiposProduto (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodTipos nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Turnos (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigo nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL,
    tInicio time NULL,
    tFim time NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL,
    UNIQUE (strCodigo)
)
GO

CREATE TABLE Tbl_Unidades_Conversao (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodUnidade1 nvarchar(255) NULL,
    strCodUnidade2 nvarchar(255) NULL,
    fltFator float NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    bitEliminado bit NULL DEFAULT 0,
    dtmDataEliminado datetime NULL,
    strUserEliminado nvarchar(255) NULL
)
GO

CREATE TABLE Tbl_Urgencia (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strCodigoUrgencia nvarchar(255) NULL,
    strDescricao nvarchar(255) NULL
)
GO

CREATE TABLE USR_SOLRETOR2_T1001Utilizadores (
    IntT1001IdUtilizador int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    StrT1001Login nvarchar(255) NULL,
    StrT1001Password nvarchar(255) NULL,
    StrT1001Utilizador nvarchar(255) NULL,
    IntT1003IdPerfil int NULL,
    Bln1001Ativo bit NULL DEFAULT 0,
    Bln1001SuperUtilizador bit NULL DEFAULT 0,
    Bln1001Frontend bit NULL DEFAULT 0,
    UNIQUE (StrT1001Login)
)
GO

CREATE TABLE USR_SOLRETOR2_T1003Perfis (
    IntT1003Idperfil int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    StrT1003NomePerfil nvarchar(255) NULL,
    BitT1003Activo bit NULL DEFAULT 0
)
GO

CREATE TABLE USR_SOLRETOR3_Dicionario (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strHash nvarchar(255) NULL,
    strForm nvarchar(255) NULL,
    strCampo nvarchar(255) NULL,
    strLingua nvarchar(255) NULL,
    strTexto nvarchar(max) NULL
)
GO

CREATE TABLE USR_SOLRETOR3_DicionarioBase (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strHash nvarchar(255) NULL,
    strForm nvarchar(255) NULL,
    strCampo nvarchar(255) NULL,
    intTamanho int NULL,
    strLingua nvarchar(255) NULL,
    strTexto nvarchar(max) NULL
)
GO

CREATE TABLE USR_SOLRETOR3_DicionarioNiveis (
    intID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strHash nvarchar(255) NULL,
    intNivel int NULL,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

CREATE TABLE USR_SOLRETOR3_Idiomas (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    strAbreviatura nvarchar(255) NULL,
    strLingua nvarchar(255) NULL,
    bitLinguaBase bit NULL DEFAULT 0,
    UNIQUE (strAbreviatura)
)
GO

CREATE TABLE USR_SOLRETOR3_PerfisFormularios (
    intId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    intNivel int NULL,
    intIdPerfil int NULL,
    strNomeFormulario nvarchar(255) NULL,
    bitCriar bit NULL DEFAULT 0,
    bitAlterar bit NULL DEFAULT 0,
    bitEliminar bit NULL DEFAULT 0,
    dtmDataAlteracao datetime NULL,
    strUserAlteracao nvarchar(255) NULL,
    dtmDataRegisto datetime NULL DEFAULT GETDATE(),
    strUserRegisto nvarchar(255) NULL
)
GO

-- Named only by Class_SolretorTurno.2.vb and Class_SolretorHorario.2.vb (left out of the build)
CREATE TABLE TbTurnos (
    col_turnos_id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    col_turnos_codigo nvarchar(255) NULL,
    col_turnos_descricao nvarchar(255) NULL,
    col_turnos_inicio time NULL,
    col_turnos_fim time NULL,
    col_turnos_data_registo datetime NULL DEFAULT GETDATE(),
    col_turnos_user_registo nvarchar(255) NULL,
    col_turnos_eliminado bit NULL DEFAULT 0
)
GO

CREATE TABLE TbHorarios (
    col_horarios_id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    col_horarios_codigo nvarchar(255) NULL,
    col_horarios_descricao nvarchar(255) NULL,
    col_horarios_data_registo datetime NULL DEFAULT GETDATE(),
    col_horarios_user_registo nvarchar(255) NULL,
    col_horarios_eliminado bit NULL DEFAULT 0
)
GO

CREATE TABLE TbHorarios_Turnos (
    col_horario_id int NULL,
    col_turno_codigo nvarchar(255) NULL,
    col_turno_eliminado bit NULL DEFAULT 0
)
GO

-- PELVETOR: the views the program reads, over its own tables
CREATE VIEW USR_SOLRETOR3_VIEW_Utilizadores AS
SELECT IntT1001IdUtilizador, StrT1001Login, StrT1001Password AS StrT1001password, StrT1001Utilizador, IntT1003IdPerfil,
       Bln1001Ativo, Bln1001SuperUtilizador, Bln1001Frontend
FROM USR_SOLRETOR2_T1001Utilizadores
GO

CREATE VIEW USR_SOLRETOR3_VIEW_Perfis AS
SELECT IntT1003Idperfil AS Id, StrT1003NomePerfil AS Nome, BitT1003Activo AS Ativo
FROM USR_SOLRETOR2_T1003Perfis
GO

CREATE VIEW USR_SOLRETOR3_VIEW_Mapas_Perfis AS
SELECT mp.intIdMapa AS IdMapa, mp.intIdPerfil AS IdPerfil, p.StrT1003NomePerfil AS Nome
FROM Tbl_Mapas_Perfis mp JOIN USR_SOLRETOR2_T1003Perfis p ON p.IntT1003Idperfil = mp.intIdPerfil
GO

CREATE VIEW USR_Solretor3_View_PerfisMenusAcessos AS
SELECT intIdPerfil AS IntT1003IdPerfil, strNomeFormulario AS StrT1004Nome, CAST(1 AS BIT) AS BitT1005Ativo
FROM USR_SOLRETOR3_PerfisFormularios
GO

CREATE VIEW USR_Solretor3_View_DicionarioNiveis AS
SELECT b.intId, b.strHash, b.strForm, b.strCampo, b.intTamanho, b.strLingua, b.strTexto, COALESCE(n.intNivel, 1) AS intNivel
FROM USR_SOLRETOR3_DicionarioBase b LEFT JOIN USR_SOLRETOR3_DicionarioNiveis n ON n.strHash = b.strHash
GO

CREATE VIEW USR_SOLRETOR3_VIEW_ERP_UnidadesConversao AS
SELECT intId AS ID, strCodUnidade1 AS UnidadeOrigem, strCodUnidade2 AS UnidadeDestino, fltFator AS Fator, bitEliminado AS Eliminado
FROM Tbl_Unidades_Conversao
GO

CREATE VIEW USR_SOLRETOR3_VIEW_EncomendasCliente AS
SELECT c.strNumero, l.intPosicao, l.strCodArtigo, c.strNumExterno, c.dtmDataRegisto, c.bitEliminado
FROM Mov_EncomendasCliente_Cab c
JOIN Mov_EncomendasCliente_Lin l ON l.strTipoDoc = c.strTipoDoc AND l.strAno = c.strAno AND l.intNumero = c.intNumero
GO

CREATE VIEW USR_SOLRETOR3_VIEW_ArtigosEncomendadosSemArvore AS
SELECT c.strNumero AS Num, l.intPosicao AS Pos, c.strNumero + '.' + CONVERT(VARCHAR, l.intPosicao) AS NumPos, c.strNumExterno AS Ref,
       l.strCodArtigo AS CodArtigo, l.strDescricaoArtigo AS DescArtigo, l.fltQtd - COALESCE(l.fltQtdAnulada, 0) AS QtdEnc, l.dtmDataEntrega AS DataEntrega
FROM Mov_EncomendasCliente_Cab c
JOIN Mov_EncomendasCliente_Lin l ON l.strTipoDoc = c.strTipoDoc AND l.strAno = c.strAno AND l.intNumero = c.intNumero
WHERE c.bitEliminado = 0
  AND NOT EXISTS (SELECT * FROM Tbl_Artigos_Compostos t WHERE t.strCodArtigo = l.strCodArtigo AND t.bitEliminado = 0)
GO

CREATE VIEW USR_SOLRETOR3_VIEW_ArtigosEncomendadosSemArvore_SubPosicoes AS
SELECT c.strNumero AS Num, l.intPosicao AS Linha, l.fltQtd - COALESCE(l.fltQtdAnulada, 0) AS Qtd, l.strCodUnidade AS Unidade, l.dtmDataEntrega AS DataEntrega
FROM Mov_EncomendasCliente_Cab c
JOIN Mov_EncomendasCliente_Lin l ON l.strTipoDoc = c.strTipoDoc AND l.strAno = c.strAno AND l.intNumero = c.intNumero
GO

CREATE VIEW USR_SOLRETOR3_VIEW_RequisicoesArtigos AS
SELECT c.strNumero AS NumDoc, l.intPosicao AS Posicao, t.strCodArtigo AS CodPai, t.strCodComposto AS CodComponente, a.strNomeArtigo AS DescComponente,
       l.fltQtd - COALESCE(l.fltQtdAnulada, 0) AS QtdEncomenda, t.fltQtd AS QtdArvore, a.strCodUnidade AS Unidade, l.dtmDataEntrega AS DataCliente
FROM Tbl_Artigos_Compostos t
JOIN Tbl_Artigos a ON a.strCodArtigo = t.strCodComposto
LEFT JOIN Mov_EncomendasCliente_Lin l ON l.strCodArtigo = t.strCodArtigo
LEFT JOIN Mov_EncomendasCliente_Cab c ON c.strTipoDoc = l.strTipoDoc AND c.strAno = l.strAno AND c.intNumero = l.intNumero
WHERE t.bitEliminado = 0 AND NOT t.intTipo = 1
GO

CREATE VIEW USR_SOLRETOR3_VIEW_EncomendasFornecedor_Rececionado AS
SELECT l.strHashCab AS strHash, c.strNumero, l.intPosicao, l.strCodArtigo, l.strDescricaoArtigo, l.strDescricaoComplementar, l.strCodUnidade,
       l.fltQtd, COALESCE(l.fltQtdAnulada, 0) AS fltQtdAnulada, l.fltTotalLinha, l.dtmDataEntrega, l.strRequisitante, u.StrT1001Utilizador AS strNomeRequisitante,
       COALESCE((SELECT SUM(e.fltQtd) FROM Mov_EntradasFornecedor_Lin e
                 WHERE e.strNumeroEnc = c.strNumero AND e.intPosicaoEnc = l.intPosicao AND e.bitEliminado = 0), 0) AS fltQtdRececionada
FROM Mov_EncomendasFornecedor_Lin l
JOIN Mov_EncomendasFornecedor_Cab c ON c.strHash = l.strHashCab
LEFT JOIN USR_SOLRETOR2_T1001Utilizadores u ON u.StrT1001Login = l.strRequisitante
WHERE COALESCE(l.bitEliminado, 0) = 0
GO

CREATE VIEW USR_SOLRETOR3_VIEW_EncomendasFornecedor_HistoricoEstados AS
SELECT e.strHash, e.intIdEstado AS IdEstado, s.strEstado, e.strObs, e.dtmDataRegisto, u.StrT1001Login, u.StrT1001Utilizador
FROM Mov_EncomendasFornecedor_Estados e
LEFT JOIN Tbl_TiposDocumentos_Estados s ON s.intId = e.intIdEstado
LEFT JOIN USR_SOLRETOR2_T1001Utilizadores u ON u.StrT1001Login = e.strUserRegisto
GO

CREATE VIEW USR_SOLRETOR3_VIEW_OrdensMontagem_HistoricoEstados AS
SELECT e.strHash, e.intIdEstado AS IdEstado, s.strEstado, e.strObs, e.dtmDataRegisto, u.StrT1001Login, u.StrT1001Utilizador
FROM Mov_OrdensMontagem_Estados e
LEFT JOIN Tbl_TiposDocumentos_Estados s ON s.intId = e.intIdEstado
LEFT JOIN USR_SOLRETOR2_T1001Utilizadores u ON u.StrT1001Login = e.strUserRegisto
GO

CREATE VIEW USR_SOLRETOR3_VIEW_PedidosCotacao_HistoricoEstados AS
SELECT e.strNumDoc, e.intIdEstado AS IdEstado, s.strEstado, e.strObs, e.dtmDataRegisto, u.StrT1001Login, u.StrT1001Utilizador
FROM Mov_PedidosCotacao_Estados e
LEFT JOIN Tbl_TiposDocumentos_Estados s ON s.intId = e.intIdEstado
LEFT JOIN USR_SOLRETOR2_T1001Utilizadores u ON u.StrT1001Login = e.strUserRegisto
GO

CREATE VIEW USR_SOLRETOR3_VIEW_RequisicoesPedidoCotacao_HistoricoEstados AS
SELECT e.strNumDoc, e.intIdEstado AS IdEstado, s.strEstado, e.strObs, e.dtmDataRegisto, u.StrT1001Login, u.StrT1001Utilizador
FROM Mov_RequisicoesPedidoCotacao_Estados e
LEFT JOIN Tbl_TiposDocumentos_Estados s ON s.intId = e.intIdEstado
LEFT JOIN USR_SOLRETOR2_T1001Utilizadores u ON u.StrT1001Login = e.strUserRegisto
GO

CREATE VIEW USR_SOLRETOR3_VIEW_EntradasFornecedor_PorEncomenda AS
SELECT DISTINCT c.strHash, c.strCodFornecedor, c.strNomeFornecedor, c.strNumDocumentoExterno, l.strNumeroEnc, c.intNumero
FROM Mov_EntradasFornecedor_Cab c JOIN Mov_EntradasFornecedor_Lin l ON l.strHashCab = c.strHash
WHERE l.bitEliminado = 0
GO

CREATE VIEW USR_SOLRETOR3_VIEW_Artigos_ArmazemRececao AS
SELECT a.strCodArtigo, w.StrCodigo AS strCodArmazem, w.StrLocalizacaoRececao
FROM Tbl_Artigos a JOIN Tbl_Armazens w ON w.StrCodigo = a.strArmazemRececao
GO

CREATE VIEW USR_SOLRETOR3_VIEW_ArtigosDimensoes AS
SELECT a.strCodArtigo AS [Código], a.strNomeArtigo AS [Descrição],
       d1.strDescDimensao AS [Nome D1], COALESCE(d1.fltValor, 0) AS D1, d1.bitVariavel AS [D1 Variável],
       d2.strDescDimensao AS [Nome D2], COALESCE(d2.fltValor, 0) AS D2, d2.bitVariavel AS [D2 Variável],
       d3.strDescDimensao AS [Nome D3], COALESCE(d3.fltValor, 0) AS D3, d3.bitVariavel AS [D3 Variável],
       d4.strDescDimensao AS [Nome D4], COALESCE(d4.fltValor, 0) AS D4, d4.bitVariavel AS [D4 Variável]
FROM Tbl_Artigos a
LEFT JOIN Tbl_Artigos_Dimensoes d1 ON d1.strCodArtigo = a.strCodArtigo AND d1.intNumDimensao = 1
LEFT JOIN Tbl_Artigos_Dimensoes d2 ON d2.strCodArtigo = a.strCodArtigo AND d2.intNumDimensao = 2
LEFT JOIN Tbl_Artigos_Dimensoes d3 ON d3.strCodArtigo = a.strCodArtigo AND d3.intNumDimensao = 3
LEFT JOIN Tbl_Artigos_Dimensoes d4 ON d4.strCodArtigo = a.strCodArtigo AND d4.intNumDimensao = 4
GO

CREATE VIEW USR_SOLRETOR3_VIEW_ArtigosCompostosDimensoes AS
SELECT d.intIdComposto AS [ID Componente], d.intId AS ID, d.fltQtd AS [Qtd.], d.strCodComposto AS [Código Componente],
       n1.strDescDimensao AS [Nome D1], d.fltDim1 AS D1, CAST(COALESCE(n1.bitVariavel, 0) AS BIT) AS [D1 Variável],
       n2.strDescDimensao AS [Nome D2], d.fltDim2 AS D2, CAST(COALESCE(n2.bitVariavel, 0) AS BIT) AS [D2 Variável],
       n3.strDescDimensao AS [Nome D3], d.fltDim3 AS D3, CAST(COALESCE(n3.bitVariavel, 0) AS BIT) AS [D3 Variável],
       n4.strDescDimensao AS [Nome D4], d.fltDim4 AS D4, CAST(COALESCE(n4.bitVariavel, 0) AS BIT) AS [D4 Variável],
       n5.strDescDimensao AS [Nome D5], d.fltDim5 AS D5, CAST(COALESCE(n5.bitVariavel, 0) AS BIT) AS [D5 Variável],
       n6.strDescDimensao AS [Nome D6], d.fltDim6 AS D6, CAST(COALESCE(n6.bitVariavel, 0) AS BIT) AS [D6 Variável],
       n7.strDescDimensao AS [Nome D7], d.fltDim7 AS D7, CAST(COALESCE(n7.bitVariavel, 0) AS BIT) AS [D7 Variável],
       k.strNumRequisicao AS [Nr Requisição], k.dtmDataLimite AS [Data Limite], s.strSSCC AS SSCC
FROM Tbl_Artigos_Compostos_Dimensoes d
LEFT JOIN Tbl_Artigos_Dimensoes n1 ON n1.strCodArtigo = d.strCodComposto AND n1.intNumDimensao = 1
LEFT JOIN Tbl_Artigos_Dimensoes n2 ON n2.strCodArtigo = d.strCodComposto AND n2.intNumDimensao = 2
LEFT JOIN Tbl_Artigos_Dimensoes n3 ON n3.strCodArtigo = d.strCodComposto AND n3.intNumDimensao = 3
LEFT JOIN Tbl_Artigos_Dimensoes n4 ON n4.strCodArtigo = d.strCodComposto AND n4.intNumDimensao = 4
LEFT JOIN Tbl_Artigos_Dimensoes n5 ON n5.strCodArtigo = d.strCodComposto AND n5.intNumDimensao = 5
LEFT JOIN Tbl_Artigos_Dimensoes n6 ON n6.strCodArtigo = d.strCodComposto AND n6.intNumDimensao = 6
LEFT JOIN Tbl_Artigos_Dimensoes n7 ON n7.strCodArtigo = d.strCodComposto AND n7.intNumDimensao = 7
LEFT JOIN Tbl_Artigos_Compostos_Corte k ON k.intIdArtigoCompDim = d.intId
LEFT JOIN Tbl_Artigos_Compostos_Corte_SSCC s ON s.intIdArtigoCompCorte = k.intId
GO

CREATE VIEW USR_SOLRETOR3_VIEW_Moldes_Componentes AS
SELECT t.intId, t.strCodArtigo, t.strCodComposto, a.strTipoComponente, a.strNomeArtigo, t.fltQtd, t.fltQtdPercentagem, t.fltPrecoUnitario,
       a.strCodUnidade, t.bitEstufa, t.fltEstufaTemperatura, t.intEstufaTempo, t.strObservacoes, t.strMolde, t.dtmDataRegisto, t.strUserRegisto,
       COALESCE(tc.bitCalculoPercentagem, 0) AS bitCalculoPercentagem
FROM Tbl_Artigos_Compostos t
JOIN Tbl_Artigos a ON a.strCodArtigo = t.strCodComposto
LEFT JOIN Tbl_TiposComponente tc ON tc.strCodigo = a.strTipoComponente
WHERE t.bitEliminado = 0 AND NOT t.intTipo = 1
GO

CREATE VIEW USR_SOLRETOR3_VIEW_Moldes_ArtigosProduzidos AS
SELECT t.strCodArtigo, a.strNomeArtigo, o.dtmDataInicio, o.dtmDataFim, t.strMolde AS strCodComposto
FROM Tbl_Artigos_Compostos t
JOIN Tbl_Artigos a ON a.strCodArtigo = t.strCodArtigo
LEFT JOIN Mov_OrdensFabrico_Cab o ON o.strCodArtigo = t.strCodArtigo AND o.strCodMolde = t.strMolde AND o.bitAnulado = 0
WHERE t.bitEliminado = 0 AND t.strMolde IS NOT NULL
GO

CREATE VIEW USR_SOLRETOR3_VIEW_Operacoes_Equipamentos AS
SELECT oe.strArtigo, oe.strOperacao, oe.strEquipamento, e.strDescricao, oe.fltQtd, oe.bitExclusivo
FROM Tbl_Operacoes_Equipamentos oe JOIN Tbl_Equipamentos e ON e.strCodigo = oe.strEquipamento
WHERE oe.bitEliminado = 0
GO

CREATE VIEW USR_SOLRETOR3_VIEW_OrdensFabrico_Interrupcoes AS
SELECT i.intId, c.strCodEmp, c.strTipoDoc, c.strAno, c.intNumero, c.strNumero, c.strNumExterno, i.strHash, i.strHashOF, i.intInterrupcao, c.dtmData,
       c.bitPulmao, c.strCodCliente, c.strCodArtigo, i.strObs, c.strNotas, c.updateStamp, c.intCiclos * c.intCavidades AS fltQtd, c.strMaquina,
       i.dtmDataInicio, i.dtmDataFim, i.intDuracaoTicks, c.dtmDataLimite, c.fltOperadores,
       c.bitTrabalhaFds, c.bitTrabalhaFerias, c.bitTrabalhaPontes, c.bitTrabalhaFeriados,
       i.dtmDataRegisto, i.strUserRegisto, i.dtmDataAlteracao, i.strUserAlteracao, c.bitAnulado, c.dtmDataAnulacao, c.strUserAnulacao
FROM Mov_OrdensFabrico_Interrupcoes i JOIN Mov_OrdensFabrico_Cab c ON c.strHash = i.strHashOF
GO

CREATE VIEW USR_SOLRETOR3_VIEW_OrdensMontagem_Interrupcoes AS
SELECT i.intId, c.strCodEmp, c.strTipoDoc, c.strAno, c.intNumero, c.strNumero, c.strNumExterno, i.strHash, i.strHashOM, i.intInterrupcao, c.dtmData,
       c.bitPulmao, c.strCodCliente, c.strCodArtigo, i.strObs, c.strNotas, c.updateStamp, c.fltQtdProduzir AS fltQtd, c.strMaquina,
       i.dtmDataInicio, i.dtmDataFim, i.intDuracaoTicks, c.dtmDataLimite, c.fltOperadores,
       c.bitTrabalhaFds, c.bitTrabalhaFerias, c.bitTrabalhaPontes, c.bitTrabalhaFeriados,
       i.dtmDataRegisto, i.strUserRegisto, i.dtmDataAlteracao, i.strUserAlteracao, c.bitAnulado, c.dtmDataAnulacao, c.strUserAnulacao
FROM Mov_OrdensMontagem_Interrupcoes i JOIN Mov_OrdensMontagem_Cab c ON c.strHash = i.strHashOM
GO

CREATE VIEW USR_SOLRETOR3_VIEW_OrdensFabrico_Producao AS
SELECT l.strHashCab, c.strNumero, l.strCodEmp, l.strTipoDoc, l.strAno, l.intNumero, l.strArtigo, l.strDescricaoArtigo,
       l.fltQtd AS QtdPrevista, CAST(NULL AS FLOAT) AS QtdProduzida, CAST(NULL AS FLOAT) AS QtdQuebras
FROM Mov_OrdensFabrico_Lin l JOIN Mov_OrdensFabrico_Cab c ON c.strHash = l.strHashCab
WHERE l.bitAnulado = 0
GO

CREATE VIEW USR_SOLRETOR3_VIEW_OrdensMontagem_Producao AS
SELECT c.strHash AS strHashCab, c.strNumero, c.strCodArtigo, a.strNomeArtigo,
       c.fltQtdProduzir AS QtdPrevista, CAST(NULL AS FLOAT) AS QtdProduzida, CAST(NULL AS FLOAT) AS QtdQuebras
FROM Mov_OrdensMontagem_Cab c LEFT JOIN Tbl_Artigos a ON a.strCodArtigo = c.strCodArtigo
GO

CREATE VIEW USR_SOLRETOR3_VIEW_OrdensMontagem_Embalamentos AS
SELECT strTipoDoc, strAno, intNumero, strHashOM, strCodOperacao, strCodEmb, strCodTipoEmb, fltCapacidade
FROM Tbl_OrdensMontagem_Embalamento
WHERE bitEliminado = 0
GO

CREATE VIEW USR_SOLRETOR3_VIEW_Producao_ConsumosOF AS
SELECT strCodEmp, strTipoDoc, strAno, intNumero, strArtigo, strComponente AS CodComponente, strDescricao AS DescComponente,
       fltQtdTotal AS Qtd, CAST(NULL AS FLOAT) AS QtdParaProducao
FROM Mov_OrdensFabrico_Consumos
GO

CREATE VIEW USR_SOLRETOR3_VIEW_Producao_ConsumosOM AS
SELECT strCodEmp, strTipoDoc, strAno, intNumero, strArtigo, strComposto AS CodComponente, strDescricao AS DescComponente,
       fltQtd AS QtdTotal, CAST(NULL AS FLOAT) AS QtdParaProducao, CAST('' AS NVARCHAR(255)) AS DocGerado
FROM Mov_OrdensMontagem_Consumos
GO

CREATE VIEW USR_SOLRETOR3_VIEW_Producao_MaquinasRecentes AS
SELECT c.strMaquina, p.dtmInicioProducao AS DataProducao, p.strSubUserRegisto AS SubUserProducao, p.strSubUserAlteracao AS SubUserProducaoQuebra
FROM Mov_Ordens_Producao p JOIN Mov_OrdensFabrico_Cab c ON c.strHash = p.strHashOrdem
GO

CREATE VIEW USR_SOLRETOR3_VIEW_Producao_LinhasRecentes AS
SELECT c.strMaquina, p.dtmInicioProducao AS DataProducao, p.strSubUserRegisto AS SubUserProducao, p.strSubUserAlteracao AS SubUserProducaoQuebra
FROM Mov_Ordens_Producao p JOIN Mov_OrdensMontagem_Cab c ON c.strHash = p.strHashOrdem
GO

CREATE VIEW USR_SOLRETOR3_VIEW_PedidosCotacao_ArtigosSemPedido AS
SELECT c.strNumero AS NumRequisicao, l.intPosicao AS PosRequisicao, l.strCodArtigo AS CodComponente, l.strDescArtigo AS DescComponente,
       a.strFamilia AS CodFamilia, fa.Descricao AS DescFamilia, l.fltQtd AS Qtd, l.strUnidade AS Unidade,
       c.strUserRegisto AS UserRequisicao, c.dtmData AS DataRequisicao, l.dtmDataLimite AS DataLimiteRequisicao
FROM Mov_RequisicoesPedidoCotacao_Lin l
JOIN Mov_RequisicoesPedidoCotacao_Cab c ON c.strNumero = l.strNumero
LEFT JOIN Tbl_Artigos a ON a.strCodArtigo = l.strCodArtigo
LEFT JOIN USR_SOLRETOR3_VIEW_ERP_Familias fa ON fa.Familia = a.strFamilia
WHERE l.bitEliminado = 0 AND c.bitEliminado = 0 AND COALESCE(l.strNumDocPedCotacao, '') = ''
GO

CREATE VIEW USR_SOLRETOR3_VIEW_PedidosCotacao_ArtigosComPedido AS
SELECT p.strNumeroCab AS NumPedidoCot, p.intPosicao AS Posicao, p.strNumDocRequisicao AS NumRequisicao, p.intPosDocRequisicao AS PosRequisicao,
       p.strCodArtigo AS CodComponente, p.strDescArtigo AS DescComponente, p.strCodFamilia AS CodFamilia, p.strDescFamilia AS DescFamilia,
       p.fltQtd AS Qtd, p.strCodUnidade AS Unidade, c.strUserRegisto AS UserRequisicao, c.dtmData AS DataRequisicao, r.dtmDataLimite AS DataLimiteRequisicao
FROM Mov_PedidosCotacao_Lin p
LEFT JOIN Mov_RequisicoesPedidoCotacao_Lin r ON r.strNumero = p.strNumDocRequisicao AND r.intPosicao = p.intPosDocRequisicao
LEFT JOIN Mov_RequisicoesPedidoCotacao_Cab c ON c.strNumero = p.strNumDocRequisicao
WHERE p.bitEliminado = 0
GO

CREATE VIEW USR_SOLRETOR3_VIEW_PedidosCotacao_Fornecedores AS
SELECT f.Fornecedor AS Codigo, f.Nome, a.Familia
FROM USR_SOLRETOR3_VIEW_ERP_Fornecedores f CROSS JOIN USR_SOLRETOR3_VIEW_ERP_Familias a
GO

CREATE VIEW USR_SOLRETOR3_VIEW_PedidosCotacao_Precos AS
SELECT f.strCodFornecedor AS CodFornecedor, l.strNumeroCab AS NumPedidoCot, l.strCodArtigo AS CodArtigo, l.strDescArtigo AS DescArtigo,
       d.fltQtd AS QtdUn, d.fltD1 AS D1, d.fltD2 AS D2, d.fltD3 AS D3, d.fltD4 AS D4, d.fltD5 AS D5, d.fltD6 AS D6, d.fltD7 AS D7,
       CAST('' AS NVARCHAR(255)) AS Observacoes
FROM Mov_PedidosCotacao_Fornecedores f
JOIN Mov_PedidosCotacao_Lin l ON l.strNumeroCab = f.strNumDoc
JOIN Mov_PedidosCotacao_Lin_Detalhes d ON d.strNumero = l.strNumeroCab AND d.intPosicao = l.intPosicao
WHERE l.bitEliminado = 0 AND d.bitEliminado = 0
GO

CREATE VIEW USR_SOLRETOR3_VIEW_PedidosCotacao_Lin_Fornecedor AS
SELECT f.strCodFornecedor AS CodFornecedor, l.strNumeroCab AS NumPedidoCot, l.strCodArtigo AS CodArtigo, l.strDescArtigo AS DescArtigo,
       l.fltQtd AS QtdUn, l.fltQtd AS ConsumoTotal, CAST('' AS NVARCHAR(255)) AS Observacoes
FROM Mov_PedidosCotacao_Fornecedores f
JOIN Mov_PedidosCotacao_Lin l ON l.strNumeroCab = f.strNumDoc
WHERE l.bitEliminado = 0
GO

CREATE VIEW USR_SOLRETOR3_VIEW_PedidosCotacao_Encomenda_Lin AS
SELECT c.intId, c.strNumPedidoCot AS PedidoCotacao, c.strCodFornecedor AS Fornecedor, c.strCodArtigo AS CodArtigo, c.strDescArtigo AS DescArtigo,
       c.fltQtdConsumo AS Qtd, a.strCodUnidade AS Un, c.fltValor AS PrecoUn, c.dtmDataEntrega AS DataEntrega
FROM Mov_PedidosCotacao_Cotacoes c LEFT JOIN Tbl_Artigos a ON a.strCodArtigo = c.strCodArtigo
WHERE c.bitDetalhe = 0 AND c.bitAdjudicado = 1 AND c.bitEliminado = 0
GO

CREATE VIEW USR_SOLRETOR3_VIEW_PedidosCotacao_Encomenda_Detalhes AS
SELECT c.intId, c.strNumPedidoCot AS PedidoCotacao, c.strCodFornecedor AS Fornecedor, c.strCodArtigo AS CodArtigo, c.fltValor AS PrecoUn,
       c.fltQtdUn AS Qtd, c.fltD1 AS D1, c.fltD2 AS D2, c.fltD3 AS D3, c.fltD4 AS D4, c.fltD5 AS D5, c.fltD6 AS D6, c.fltD7 AS D7
FROM Mov_PedidosCotacao_Cotacoes c
WHERE c.bitDetalhe = 1 AND c.bitAdjudicado = 1 AND c.bitEliminado = 0
GO

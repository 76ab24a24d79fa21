-- PELVETOR: first rows of a fresh install: one language, one profile with every screen at the highest level (9) with
-- create/alter/delete rights, its user ADMN (PIN 1234), each screen's "Form" entry (title) in the base dictionary, which lists
-- the screens for the permissions screen, and the fixed entity types the document type screen picks from
INSERT INTO USR_SOLRETOR3_Idiomas (strAbreviatura, strLingua, bitLinguaBase) VALUES ('PT', N'Português', 1)
GO

INSERT INTO USR_SOLRETOR2_T1003Perfis (StrT1003NomePerfil, BitT1003Activo) VALUES ('Administrador', 1)
GO

INSERT INTO USR_SOLRETOR2_T1001Utilizadores (StrT1001Login, StrT1001Password, StrT1001Utilizador, IntT1003IdPerfil, Bln1001Ativo, Bln1001SuperUtilizador, Bln1001Frontend)
VALUES ('ADMN', '1234', 'Administrador', 1, 1, 1, 1)
GO

INSERT INTO USR_SOLRETOR3_PerfisFormularios (intIdPerfil, strNomeFormulario, intNivel, bitCriar, bitAlterar, bitEliminar, dtmDataRegisto, strUserRegisto) VALUES
(1, 'DialogNovoComponente', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormArmazens', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormArmazensEstantes', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormArmazensLocalizacoes', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormArmazensPosicoes', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormCategorias', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormCavidades', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormCentroAcoes', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormColoracoes', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormConversaoUnidades', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormEmbalamento', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormEquipamentos', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormEscolhaTurno', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormEstadosDocumento', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormEstadosDocumentosDuplicar', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormEtiquetaEntrada', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormExcecoes', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormFolgas', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormFormatos', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormHorarios', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormIntervalo', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormLogin', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormMaosRobot', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormMapas', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormMaquinas', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormMateriais', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormMoldes', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormOperacoes', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormPedidosCotacao', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormPlanearDatas', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormPreferencias', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormProduto2', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormRequisicao', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormRequisicoes', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormSearch', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormSelecionaLocalizacao', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormSolretor3PermissoesForms', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormSolretor3TecladoInput', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormTiposCiclo', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormTiposComponente', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormTiposDocumento', 9, 1, 1, 1, GETDATE(), 'ADMN'),
(1, 'FormTurnos', 9, 1, 1, 1, GETDATE(), 'ADMN')
GO

INSERT INTO Tbl_TiposEntidades (intCodigo, strNome) VALUES (1, 'Fornecedor'), (2, 'Cliente')
GO

INSERT INTO Tbl_TiposEntidades_Fornecedoras (strNome) VALUES ('Fornecedor'), ('Cliente/Fornecedor'), ('Cliente'), (N'Produção Interna')
GO

INSERT INTO USR_SOLRETOR3_DicionarioBase (strHash, strForm, strCampo, intTamanho, strLingua, strTexto) VALUES
('DialogNovoComponente.Form', 'DialogNovoComponente', 'Form', 100, 'PT', N'Novo Componente'),
('FormArmazens.Form', 'FormArmazens', 'Form', 100, 'PT', N'Gestão de Armazéns'),
('FormArmazensEstantes.Form', 'FormArmazensEstantes', 'Form', 100, 'PT', N'Gestão de Estantes'),
('FormArmazensLocalizacoes.Form', 'FormArmazensLocalizacoes', 'Form', 100, 'PT', N'Gestão de Localizações de Armazéns'),
('FormArmazensPosicoes.Form', 'FormArmazensPosicoes', 'Form', 100, 'PT', N'Gestão de Posições'),
('FormCategorias.Form', 'FormCategorias', 'Form', 100, 'PT', N'Gestão de Categorias'),
('FormCavidades.Form', 'FormCavidades', 'Form', 100, 'PT', N'Gestão de Cavidades'),
('FormCentroAcoes.Form', 'FormCentroAcoes', 'Form', 100, 'PT', N'Centro de Ações'),
('FormColoracoes.Form', 'FormColoracoes', 'Form', 100, 'PT', N'Gestão de Colorações'),
('FormConversaoUnidades.Form', 'FormConversaoUnidades', 'Form', 100, 'PT', N'Conversão de Unidades'),
('FormEmbalamento.Form', 'FormEmbalamento', 'Form', 100, 'PT', N'Gestão de Embalamentos'),
('FormEquipamentos.Form', 'FormEquipamentos', 'Form', 100, 'PT', N'Gestão de Equipamentos'),
('FormEscolhaTurno.Form', 'FormEscolhaTurno', 'Form', 100, 'PT', N'Escolha de Turno'),
('FormEstadosDocumento.Form', 'FormEstadosDocumento', 'Form', 100, 'PT', N'Gestão de Estados de Documento'),
('FormEstadosDocumentosDuplicar.Form', 'FormEstadosDocumentosDuplicar', 'Form', 100, 'PT', N'Duplicação de Estados do Tipo Documento'),
('FormEtiquetaEntrada.Form', 'FormEtiquetaEntrada', 'Form', 100, 'PT', N'Etiqueta de Entrada'),
('FormExcecoes.Form', 'FormExcecoes', 'Form', 100, 'PT', N'Gestão de Exceções'),
('FormFolgas.Form', 'FormFolgas', 'Form', 100, 'PT', N'Gestão de Folgas'),
('FormFormatos.Form', 'FormFormatos', 'Form', 100, 'PT', N'Gestão de Formatos'),
('FormHorarios.Form', 'FormHorarios', 'Form', 100, 'PT', N'Gestão de Horários'),
('FormIntervalo.Form', 'FormIntervalo', 'Form', 100, 'PT', N'Intervalo'),
('FormLogin.Form', 'FormLogin', 'Form', 100, 'PT', N'Acesso à Produção'),
('FormMaosRobot.Form', 'FormMaosRobot', 'Form', 100, 'PT', N'Gestão de Mãos Robot'),
('FormMapas.Form', 'FormMapas', 'Form', 100, 'PT', N'Mapas'),
('FormMaquinas.Form', 'FormMaquinas', 'Form', 100, 'PT', N'Gestão de Máquinas / Linhas'),
('FormMateriais.Form', 'FormMateriais', 'Form', 100, 'PT', N'Gestão de Materiais'),
('FormMoldes.Form', 'FormMoldes', 'Form', 100, 'PT', N'Gestão de Moldes'),
('FormOperacoes.Form', 'FormOperacoes', 'Form', 100, 'PT', N'Gestão de Operações'),
('FormPedidosCotacao.Form', 'FormPedidosCotacao', 'Form', 100, 'PT', N'Pedidos de Cotação'),
('FormPlanearDatas.Form', 'FormPlanearDatas', 'Form', 100, 'PT', N'Planear Datas'),
('FormPreferencias.Form', 'FormPreferencias', 'Form', 100, 'PT', N'Preferências'),
('FormProduto2.Form', 'FormProduto2', 'Form', 100, 'PT', N'Produto'),
('FormRequisicao.Form', 'FormRequisicao', 'Form', 100, 'PT', N'Requisição'),
('FormRequisicoes.Form', 'FormRequisicoes', 'Form', 100, 'PT', N'Requisições'),
('FormSearch.Form', 'FormSearch', 'Form', 100, 'PT', N'Pesquisa'),
('FormSelecionaLocalizacao.Form', 'FormSelecionaLocalizacao', 'Form', 100, 'PT', N'Localização de Armazém'),
('FormSolretor3PermissoesForms.Form', 'FormSolretor3PermissoesForms', 'Form', 100, 'PT', N'Permissões e Traduções'),
('FormSolretor3TecladoInput.Form', 'FormSolretor3TecladoInput', 'Form', 100, 'PT', N'Teclado'),
('FormTiposCiclo.Form', 'FormTiposCiclo', 'Form', 100, 'PT', N'Gestão de Tipos de Ciclo'),
('FormTiposComponente.Form', 'FormTiposComponente', 'Form', 100, 'PT', N'Gestão de Tipos de Componente'),
('FormTiposDocumento.Form', 'FormTiposDocumento', 'Form', 100, 'PT', N'Gestão de Tipos de Documento'),
('FormTurnos.Form', 'FormTurnos', 'Form', 100, 'PT', N'Gestão de Turnos')
GO

INSERT INTO Tbl_Embalamento_Tipos (strCodigo, strDescricao) VALUES
('CX', N'Caixa'),
('PAL', N'Palete'),
('SAC', N'Saco')
GO

INSERT INTO Tbl_Dimensoes (strCodUnidade, strCodigo, strDescricao, bitFixa, bitVariavel) VALUES
('M', 'COMP', N'Comprimento', 1, 0),
('M', 'LARG', N'Largura', 1, 0),
('M', 'ESP', N'Espessura', 0, 1)
GO

-- The ERP's data, held by the stand-in: plain tables named as the USR_SOLRETOR3_VIEW_ERP_* views the program reads
CREATE TABLE USR_SOLRETOR3_VIEW_ERP_Armazens (
    Armazem nvarchar(50) NOT NULL PRIMARY KEY,
    Descricao nvarchar(255) NULL
)
GO

CREATE TABLE USR_SOLRETOR3_VIEW_ERP_Moedas (
    Moeda nvarchar(10) NOT NULL PRIMARY KEY,
    Descricao nvarchar(255) NULL,
    Compra float NOT NULL DEFAULT 1,
    Venda float NOT NULL DEFAULT 1,
    DataCambio datetime NULL,
    DecArredonda int NULL,
    ISO4217 nvarchar(3) NULL
)
GO

CREATE TABLE USR_SOLRETOR3_VIEW_ERP_CondPagamentos (
    CondPag nvarchar(10) NOT NULL PRIMARY KEY,
    Descricao nvarchar(255) NULL,
    Dias int NULL,
    TipoCondicao int NULL
)
GO

CREATE TABLE USR_SOLRETOR3_VIEW_ERP_ModosPagamentos (
    Movim nvarchar(10) NOT NULL PRIMARY KEY,
    Descricao nvarchar(255) NULL,
    TipoMv nvarchar(1) NULL
)
GO

CREATE TABLE USR_SOLRETOR3_VIEW_ERP_Clientes (
    Cliente nvarchar(20) NOT NULL PRIMARY KEY,
    Nome nvarchar(255) NULL,
    NumContrib nvarchar(20) NULL,
    Fac_Mor nvarchar(255) NULL,
    Fac_Local nvarchar(100) NULL,
    Fac_Cp nvarchar(20) NULL,
    Fac_Cploc nvarchar(100) NULL,
    Fac_Tel nvarchar(30) NULL,
    Fac_Fax nvarchar(30) NULL,
    Pais nvarchar(5) NULL,
    Moeda nvarchar(10) NULL,
    CondPag nvarchar(10) NULL,
    ModoPag nvarchar(10) NULL,
    ClienteAnulado bit NULL DEFAULT 0
)
GO

CREATE TABLE USR_SOLRETOR3_VIEW_ERP_Fornecedores (
    Fornecedor nvarchar(20) NOT NULL PRIMARY KEY,
    Nome nvarchar(255) NULL,
    NumContrib nvarchar(20) NULL,
    Morada nvarchar(255) NULL,
    Local nvarchar(100) NULL,
    Cp nvarchar(20) NULL,
    CpLoc nvarchar(100) NULL,
    Tel nvarchar(30) NULL,
    Pais nvarchar(5) NULL,
    Moeda nvarchar(10) NULL,
    CondPag nvarchar(10) NULL,
    ModoPag nvarchar(10) NULL,
    FornecedorAnulado bit NULL DEFAULT 0
)
GO

CREATE TABLE USR_SOLRETOR3_VIEW_ERP_TaxasIVA (
    Iva nvarchar(10) NOT NULL PRIMARY KEY,
    Descricao nvarchar(255) NULL,
    Taxa float NOT NULL DEFAULT 0,
    CodigoMotivoIsencao nvarchar(10) NULL,
    MotivoIsencao nvarchar(255) NULL
)
GO

CREATE TABLE USR_SOLRETOR3_VIEW_ERP_Familias (
    Familia nvarchar(20) NOT NULL PRIMARY KEY,
    Descricao nvarchar(255) NULL,
    Tipo nvarchar(10) NULL
)
GO

CREATE TABLE USR_SOLRETOR3_VIEW_ERP_TiposArtigo (
    TipoArtigo nvarchar(10) NOT NULL PRIMARY KEY,
    Descricao nvarchar(255) NULL
)
GO

CREATE TABLE USR_SOLRETOR3_VIEW_ERP_Unidades (
    Unidade nvarchar(10) NOT NULL PRIMARY KEY,
    Descricao nvarchar(255) NULL,
    Arredondamento int NULL
)
GO

INSERT INTO USR_SOLRETOR3_VIEW_ERP_Armazens (Armazem, Descricao) VALUES
('A1', N'Armazém Principal'), ('A2', N'Armazém de Matérias-Primas'), ('A3', N'Armazém de Produto Acabado')
GO

INSERT INTO USR_SOLRETOR3_VIEW_ERP_Moedas (Moeda, Descricao, Compra, Venda, DataCambio, DecArredonda, ISO4217) VALUES
('EUR', 'Euro', 1, 1, '20240101', 2, 'EUR'), ('USD', N'Dólar Americano', 1.08, 1.08, '20240101', 2, 'USD'), ('GBP', 'Libra Esterlina', 0.86, 0.86, '20240101', 2, 'GBP')
GO

INSERT INTO USR_SOLRETOR3_VIEW_ERP_CondPagamentos (CondPag, Descricao, Dias, TipoCondicao) VALUES
('1', N'Pronto pagamento', 0, 1), ('2', '30 dias', 30, 1), ('3', '60 dias', 60, 1)
GO

INSERT INTO USR_SOLRETOR3_VIEW_ERP_ModosPagamentos (Movim, Descricao, TipoMv) VALUES
('NUM', N'Numerário', 'C'), ('TRF', N'Transferência bancária', 'C'), ('CHQ', 'Cheque', 'C')
GO

INSERT INTO USR_SOLRETOR3_VIEW_ERP_Clientes (Cliente, Nome, NumContrib, Fac_Mor, Fac_Local, Fac_Cp, Fac_Cploc, Fac_Tel, Fac_Fax, Pais, Moeda, CondPag, ModoPag, ClienteAnulado) VALUES
('C001', N'Plásticos do Norte, Lda', '501234567', 'Rua da Indústria 10', 'Braga', '4700-001', 'Braga', '253000001', NULL, 'PT', 'EUR', '2', 'TRF', 0),
('C002', 'Auto Componentes SA', '502345678', 'Av. Central 200', 'Aveiro', '3800-002', 'Aveiro', '234000002', NULL, 'PT', 'EUR', '3', 'TRF', 0),
('C003', 'Iberplast SL', 'B12345678', 'Calle Mayor 5', 'Vigo', '36201', 'Vigo', '986000003', NULL, 'ES', 'EUR', '1', 'NUM', 0)
GO

INSERT INTO USR_SOLRETOR3_VIEW_ERP_Fornecedores (Fornecedor, Nome, NumContrib, Morada, Local, Cp, CpLoc, Tel, Pais, Moeda, CondPag, ModoPag, FornecedorAnulado) VALUES
('F001', 'Resinas Atlântico, Lda', '503456789', 'Zona Industrial Lote 3', 'Leiria', '2400-003', 'Leiria', '244000001', 'PT', 'EUR', '2', 'TRF', 0),
('F002', 'Polymer Supply GmbH', 'DE123456789', 'Industriestrasse 7', 'Hamburg', '20095', 'Hamburg', '4940000002', 'DE', 'EUR', '3', 'TRF', 0),
('F003', 'Embalagens Centro SA', '504567890', 'Rua do Comércio 44', 'Coimbra', '3000-004', 'Coimbra', '239000003', 'PT', 'EUR', '1', 'CHQ', 0)
GO

INSERT INTO USR_SOLRETOR3_VIEW_ERP_TaxasIVA (Iva, Descricao, Taxa, CodigoMotivoIsencao, MotivoIsencao) VALUES
('0', 'Isento', 0, 'M07', N'Isento artigo 9.º do CIVA'), ('1', 'Taxa reduzida', 6, NULL, NULL), ('2', N'Taxa intermédia', 13, NULL, NULL), ('3', 'Taxa normal', 23, NULL, NULL)
GO

INSERT INTO USR_SOLRETOR3_VIEW_ERP_Familias (Familia, Descricao, Tipo) VALUES
('MP', N'Matérias-primas', '0'), ('PA', 'Produto acabado', '1'), ('EMB', 'Embalagens', '0'), ('COMP', 'Componentes', '0')
GO

INSERT INTO USR_SOLRETOR3_VIEW_ERP_TiposArtigo (TipoArtigo, Descricao) VALUES
('0', N'Serviço'), ('3', N'Mercadoria'), ('4', N'Matéria-prima'), ('5', 'Produto acabado')
GO

INSERT INTO USR_SOLRETOR3_VIEW_ERP_Unidades (Unidade, Descricao, Arredondamento) VALUES
('UN', 'Unidade', 0), ('KG', 'Quilograma', 3), ('M', 'Metro', 3), ('M2', 'Metro quadrado', 3), ('CX', 'Caixa', 0)
GO

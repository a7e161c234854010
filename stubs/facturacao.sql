-- Invoicing database: the tables and columns that the program reads. SQL Server and SQLite
-- both accept this script. Dates that the program converts or trims are text (yyyy-mm-dd).
CREATE TABLE TipoDocumento (
    IdTipoDoc INT NOT NULL PRIMARY KEY,
    CodTipoDoc VARCHAR(10),
    DesTipoDoc VARCHAR(60),
    TipoDoc INT,
    TipoCCDoc INT,
    SAFTTipoDoc INT,
    DestTipoDoc INT
);
CREATE TABLE Familia (
    IdFamilia INT NOT NULL PRIMARY KEY,
    DescFamilia VARCHAR(60)
);
CREATE TABLE Produto (
    IdProduto INT NOT NULL PRIMARY KEY,
    RefProduto VARCHAR(20),
    DescProduto VARCHAR(100),
    IdFamilia INT,
    CodBarraProduto VARCHAR(20),
    SAFTProduto INT,
    Registo INT
);
CREATE TABLE GrupoRefCC (
    IdGrupoRefCC INT NOT NULL PRIMARY KEY,
    DescGrupoRefCC VARCHAR(60)
);
CREATE TABLE TipoLinhaCC (
    IdTipoCC INT NOT NULL PRIMARY KEY,
    CodTipoCC VARCHAR(20),
    DescTipoCC VARCHAR(100),
    IdGrupoRefCC INT,
    SAFTTipoCC INT,
    TipoEntidadeCC INT,
    Registo INT
);
CREATE TABLE Paises (
    IdPais INT NOT NULL PRIMARY KEY,
    NomePais VARCHAR(60)
);
CREATE TABLE Cliente (
    IdEntidade INT NOT NULL PRIMARY KEY,
    CodEntidade VARCHAR(20),
    NomeEntidade VARCHAR(100),
    NCTREntidade VARCHAR(20),
    PaisEntidade VARCHAR(10),
    MoraEntidade VARCHAR(100),
    LocaEntidade VARCHAR(60),
    CPostalEntidade VARCHAR(20),
    TeleEntidade VARCHAR(20),
    FaxEntidade VARCHAR(20),
    EMailEntidade VARCHAR(60),
    PaginaWebEntidade VARCHAR(60),
    Registo INT
);
CREATE TABLE Documento (
    IdDocumento INT NOT NULL PRIMARY KEY,
    IdTipoDoc INT,
    IdEntidade INT,
    TxtNumDocumento VARCHAR(20),
    NumDocumento INT,
    TotDoc DECIMAL(18,2),
    TotIva DECIMAL(18,2),
    DataEmiDocumento VARCHAR(10),
    DataDisp1Documento VARCHAR(10),
    InsertDate DATETIME,
    DataCarga VARCHAR(19),
    DataDescarga VARCHAR(19),
    LocalCarga VARCHAR(60),
    LocalDescarga VARCHAR(60),
    Facturado INT,
    NomeCliente VARCHAR(100),
    MoradaCliente VARCHAR(100),
    LocalidadeCliente VARCHAR(60),
    CPostalCliente VARCHAR(20),
    NContribuinteCliente VARCHAR(20),
    Registo INT
);
CREATE TABLE LinhaDocumento (
    IdLinhaDoc INT NOT NULL PRIMARY KEY,
    IdDocumento INT,
    IdProduto INT,
    DescLinhaDoc VARCHAR(100),
    QtdLinhaDoc DECIMAL(18,3),
    UnidLinhaDoc VARCHAR(10),
    PrecoLinhaDoc DECIMAL(18,4),
    TotLinhaDoc DECIMAL(18,2),
    TaxaIvaLinhaDoc DECIMAL(5,2)
);
CREATE TABLE CCorrente (
    IdCC INT NOT NULL PRIMARY KEY,
    IdTipoDocCC INT,
    IdDocumento INT,
    TipoEntidadeCC INT,
    IdEntidade INT,
    TxtNumDocCC VARCHAR(20),
    NumDocCC INT,
    TipoLancCC INT,
    ValorDebCC DECIMAL(18,2),
    ValorCreCC DECIMAL(18,2),
    DatEmiDocCC VARCHAR(10),
    InsertDate DATETIME,
    SituacaoCC INT,
    NomeEntidade VARCHAR(100),
    MoraEntidade VARCHAR(100),
    LocaEntidade VARCHAR(60),
    CPostalEntidade VARCHAR(20),
    NCTREntidade VARCHAR(20),
    Registo INT
);
CREATE TABLE LinhaCCorrente (
    IdLinhaCC INT NOT NULL PRIMARY KEY,
    IDCC INT,
    IdTipoCC INT,
    DescLinhaCC VARCHAR(100),
    QtdLinhaCC DECIMAL(18,3),
    UnidLinhaCC VARCHAR(10),
    PrecoLinhaCC DECIMAL(18,4),
    TotLinhaCC DECIMAL(18,2),
    TaxaIvaLinhaCC DECIMAL(5,2),
    IvaLinhaCC DECIMAL(18,2)
);

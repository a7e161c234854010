-- Accounting database: the tables and columns that the program reads. SQL Server and SQLite
-- both accept this script.
CREATE TABLE TipoDocumento (
    CodTipoDoc VARCHAR(10) NOT NULL PRIMARY KEY,
    DescTipoDoc VARCHAR(60),
    SaftTipoDoc INT
);
CREATE TABLE PlanoContas (
    CodConta VARCHAR(20) NOT NULL PRIMARY KEY,
    DescConta VARCHAR(100),
    SaldoDebAbertura DECIMAL(18,2),
    SaldoCreAbertura DECIMAL(18,2),
    Registo INT
);
CREATE TABLE Diario (
    CodDiario VARCHAR(10) NOT NULL PRIMARY KEY,
    DescDiario VARCHAR(60)
);
CREATE TABLE Lancamento (
    IdLancamento INT NOT NULL PRIMARY KEY,
    CodDiario VARCHAR(10),
    NumDocLanc INT,
    CodTipoDoc VARCHAR(10),
    IdEntidade INT,
    DataLanc DATETIME,
    DescLanc VARCHAR(100),
    InsertDate DATETIME
);
CREATE TABLE LinhaLancamento (
    IdLinhaLanc INT NOT NULL PRIMARY KEY,
    IdLancamento INT,
    CodConta VARCHAR(20),
    DescLinhaLanc VARCHAR(100),
    ValorDebLanc DECIMAL(18,2),
    ValorCreLanc DECIMAL(18,2)
);
CREATE TABLE Paises (
    IdPais INT NOT NULL PRIMARY KEY,
    NomePais VARCHAR(60)
);
CREATE TABLE Entidade (
    IdEntidade INT NOT NULL PRIMARY KEY,
    NomeEntidade VARCHAR(100),
    NCTREntidade VARCHAR(20),
    PaisEntidade VARCHAR(10),
    MoraEntidade VARCHAR(100),
    LocaEntidade VARCHAR(60),
    CPostalEntidade VARCHAR(20),
    Registo INT
);

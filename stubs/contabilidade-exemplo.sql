-- Sample accounting data for contabilidade.sql: a chart of accounts with opening balances, two
-- journals, a customer's and a supplier's document, and entries inside and after June 2026.
INSERT INTO TipoDocumento (CodTipoDoc, DescTipoDoc, SaftTipoDoc) VALUES
 ('FT', 'Factura de Cliente', 1),
 ('FF', 'Factura de Fornecedor', 2),
 ('DV', 'Diversos', 0);
INSERT INTO PlanoContas (CodConta, DescConta, SaldoDebAbertura, SaldoCreAbertura, Registo) VALUES
 ('11', 'Caixa', 1000.00, 0, 0),
 ('21', 'Clientes', 0, 0, 0),
 ('22', 'Fornecedores', 0, 0, 0),
 ('31', 'Compras', 0, 0, 0),
 ('51', 'Capital', 0, 1000.00, 0),
 ('71', 'Vendas', 0, 0, 0);
INSERT INTO Diario (CodDiario, DescDiario) VALUES ('CMP', 'Diario de Compras'), ('VND', 'Diario de Vendas');
INSERT INTO Paises (IdPais, NomePais) VALUES (1, 'PORTUGAL');
INSERT INTO Entidade (IdEntidade, NomeEntidade, NCTREntidade, PaisEntidade, MoraEntidade, LocaEntidade, CPostalEntidade, Registo) VALUES
 (1, 'Ferragens Silva, Lda', '501234567', '1', 'Rua Direita 10', 'Porto', '4000-001', 0),
 (2, 'Metais do Norte, SA', '502345678', '1', 'Avenida Central 200', 'Braga', '4700-001', 0),
 (3, 'Sem Movimentos, Lda', '503456789', '1', 'Rua Nova 1', 'Lisboa', '1000-001', 0);
INSERT INTO Lancamento (IdLancamento, CodDiario, NumDocLanc, CodTipoDoc, IdEntidade, DataLanc, DescLanc, InsertDate) VALUES
 (1, 'VND', 1, 'FT', 1, '2026-02-10', 'Venda a Ferragens Silva', '2026-02-10 09:00:00'),
 (2, 'CMP', 1, 'FF', 2, '2026-03-05', 'Compra a Metais do Norte', '2026-03-05 10:30:00'),
 (3, 'VND', 2, 'DV', NULL, '2026-04-01', 'Recebimento de Ferragens Silva', '2026-04-01 11:00:00'),
 (4, 'VND', 3, 'FT', 1, '2026-09-15', 'Venda de Setembro', '2026-09-15 09:30:00');
INSERT INTO LinhaLancamento (IdLinhaLanc, IdLancamento, CodConta, DescLinhaLanc, ValorDebLanc, ValorCreLanc) VALUES
 (1, 1, '21', 'Ferragens Silva', 123.00, 0),
 (2, 1, '71', 'Vendas', 0, 123.00),
 (3, 2, '31', 'Compras', 80.00, 0),
 (4, 2, '22', 'Metais do Norte', 0, 80.00),
 (5, 3, '11', 'Caixa', 123.00, 0),
 (6, 3, '21', 'Ferragens Silva', 0, 123.00),
 (7, 4, '21', 'Ferragens Silva', 50.00, 0),
 (8, 4, '71', 'Vendas', 0, 50.00);

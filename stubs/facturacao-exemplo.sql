-- Sample invoicing data for facturacao.sql: document types, products, line types, customers,
-- invoices with their lines, a credit note, a cancelled invoice and a current-account debit note.
INSERT INTO TipoDocumento (IdTipoDoc, CodTipoDoc, DesTipoDoc, TipoDoc, TipoCCDoc, SAFTTipoDoc, DestTipoDoc) VALUES
 (1, 'A', 'Factura', 1, 1, 1, 1),
 (2, 'C', 'Nota de Crédito', 2, 2, 4, 1),
 (3, 'V', 'Venda a Dinheiro', 3, 3, 7, 1),
 (4, 'D', 'Nota de Débito', 4, 1, 2, 1),
 (5, 'G', 'Guia de Transporte', 5, 0, 1, 1),
 (6, 'R', 'Recibo', 6, 2, 0, 1),
 (7, 'F', 'Factura de Fornecedor', 7, 2, 1, 2);
INSERT INTO Familia (IdFamilia, DescFamilia) VALUES (1, 'Ferragens');
INSERT INTO Produto (IdProduto, RefProduto, DescProduto, IdFamilia, CodBarraProduto, SAFTProduto, Registo) VALUES
 (1, 'PRF001', 'Parafuso 6mm', 1, '5601234567890', 0, 0),
 (2, 'SRV01', 'Montagem', NULL, '', 1, 0);
INSERT INTO GrupoRefCC (IdGrupoRefCC, DescGrupoRefCC) VALUES (1, 'Encargos');
INSERT INTO TipoLinhaCC (IdTipoCC, CodTipoCC, DescTipoCC, IdGrupoRefCC, SAFTTipoCC, TipoEntidadeCC, Registo) VALUES
 (1, 'JUROS', 'Juros de mora', 1, 1, 1, 0),
 (2, 'PORTES', 'Portes', NULL, 1, 0, 0),
 (3, 'DESC', 'Desconto de fornecedor', 1, 1, 2, 0);
INSERT INTO Paises (IdPais, NomePais) VALUES (1, 'PORTUGAL'), (2, 'ESPANHA');
INSERT INTO Cliente (IdEntidade, CodEntidade, NomeEntidade, NCTREntidade, PaisEntidade, MoraEntidade, LocaEntidade, CPostalEntidade, TeleEntidade, FaxEntidade, EMailEntidade, PaginaWebEntidade, Registo) VALUES
 (1, 'C001', 'Ferragens Silva, Lda', '501 234 567', '1', 'Rua Direita 10', 'Porto', '4000-001', '220000000', '', 'geral@silva.pt', 'www.silva.pt', 0),
 (2, 'C002', 'Construcciones Ibericas SL', 'ESB12345678', '2', 'Calle Mayor 5', 'Vigo', '36201', '', '', '', '', 0),
 (3, 'C003', 'Consumidor Final', '999999990', '', 'Desconhecido', 'Desconhecido', '0000-000', '', '', '', NULL, 0);
INSERT INTO Documento (IdDocumento, IdTipoDoc, IdEntidade, TxtNumDocumento, NumDocumento, TotDoc, TotIva, DataEmiDocumento, DataDisp1Documento, InsertDate, DataCarga, DataDescarga, LocalCarga, LocalDescarga, Facturado, NomeCliente, MoradaCliente, LocalidadeCliente, CPostalCliente, NContribuinteCliente, Registo) VALUES
 (1, 1, 1, 'A/1', 1, 74.15, 9.15, '2026-03-02', '', '2026-03-02 10:15:00', '2026-03-02 09:00:00', '2026-03-02 11:00:00', 'Armazem Porto', 'Obra Gaia', 1, 'Ferragens Silva, Lda', 'Rua Direita 10', 'Porto', '4000-001', '501234567', 0),
 (2, 1, 2, 'A/2', 2, 2.00, 0, '2026-03-05', '2026-03-06', '2026-03-05 16:40:00', NULL, NULL, '', '', 1, 'Obras del Sur SA', 'Calle Sol 1', 'Sevilla', '41001', 'ESB 87654321', 0),
 (3, 2, 1, 'C/1', 1, 56.00, 6.00, '2026-03-10', '', '2026-03-10 12:00:00', NULL, NULL, '', '', 1, 'Ferragens Silva, Lda', 'Rua Direita 10', 'Porto', '4000-001', '501234567', 0),
 (4, 1, 3, 'A/3', 3, 1.21, 0.21, '2026-03-12', '', '2026-03-12 08:30:00', NULL, NULL, '', '', 2, 'Consumidor Final', 'Desconhecido', 'Desconhecido', '0000-000', '999999990', 0);
INSERT INTO LinhaDocumento (IdLinhaDoc, IdDocumento, IdProduto, DescLinhaDoc, QtdLinhaDoc, UnidLinhaDoc, PrecoLinhaDoc, TotLinhaDoc, TaxaIvaLinhaDoc) VALUES
 (1, 1, 1, 'Parafuso 6mm', 10, 'UN', 1.00, 10.00, 21),
 (2, 1, 2, 'Montagem em obra', 1, 'H', 50.00, 50.00, 12),
 (3, 1, NULL, 'Deslocacao', 1, 'UN', 5.00, 5.00, 21),
 (4, 2, 1, 'Parafuso 6mm', 2, 'UN', 1.00, 2.00, 0),
 (5, 3, 2, 'Montagem devolvida', 1, 'H', 50.00, 50.00, 12),
 (6, 4, 1, 'Parafuso 6mm', 1, 'UN', 1.00, 1.00, 21);
INSERT INTO CCorrente (IdCC, IdTipoDocCC, IdDocumento, TipoEntidadeCC, IdEntidade, TxtNumDocCC, NumDocCC, TipoLancCC, ValorDebCC, ValorCreCC, DatEmiDocCC, InsertDate, SituacaoCC, NomeEntidade, MoraEntidade, LocaEntidade, CPostalEntidade, NCTREntidade, Registo) VALUES
 (1, 1, 1, 1, 1, 'A/1', 1, 1, 74.15, 0, '2026-03-02', '2026-03-02 10:15:00', 0, 'Ferragens Silva, Lda', 'Rua Direita 10', 'Porto', '4000-001', '501234567', 0),
 (2, 1, 2, 1, 2, 'A/2', 2, 1, 2.00, 0, '2026-03-05', '2026-03-05 16:40:00', 0, 'Obras del Sur SA', 'Calle Sol 1', 'Sevilla', '41001', 'ESB87654321', 0),
 (3, 2, 3, 1, 1, 'C/1', 1, 2, 0, 56.00, '2026-03-10', '2026-03-10 12:00:00', 0, 'Ferragens Silva, Lda', 'Rua Direita 10', 'Porto', '4000-001', '501234567', 0),
 (4, 1, 4, 1, 3, 'A/3', 3, 1, 1.21, 0, '2026-03-12', '2026-03-12 08:30:00', -1, 'Consumidor Final', 'Desconhecido', 'Desconhecido', '0000-000', '999999990', 0),
 (5, 4, 0, 1, 1, 'D/1', 1, 1, 16.05, 0, '2026-03-20', '2026-03-20 15:00:00', 0, 'Ferragens Silva, Lda', 'Rua Direita 10', 'Porto', '4000-001', '501 234 567', 0);
INSERT INTO LinhaCCorrente (IdLinhaCC, IDCC, IdTipoCC, DescLinhaCC, QtdLinhaCC, UnidLinhaCC, PrecoLinhaCC, TotLinhaCC, TaxaIvaLinhaCC, IvaLinhaCC) VALUES
 (1, 5, 1, 'Juros de mora', 1, 'UN', 10.00, 10.00, 0, 0),
 (2, 5, NULL, 'Portes de envio', 1, 'UN', 5.00, 5.00, 21, 1.05);

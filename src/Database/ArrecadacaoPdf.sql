-- Arrecadacao: the PDF store, catalog BWarrecadacao_pdf (CadSis.parametros_inicial_PDF, connPDF).
-- T-SQL, SQL Server dialect.

CREATE TABLE dbo.pdf (
    sistema int NULL,
    cadastro bigint NULL,
    pdf varbinary(max) NULL,
    nome varchar(255) NULL
)
GO

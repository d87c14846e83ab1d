-- AlroRio: the database that alrorio reads through LINQ to SQL (DataContext.vb, GetReportsResult.Designer.vb).
CREATE DATABASE AlroRio
GO
USE AlroRio
GO

-- Saved grid layouts ("viste") of each operator; tipovista is the code of the report they belong to.
CREATE TABLE dbo.Viste (
    idvista decimal(18, 0) IDENTITY(1, 1) NOT NULL PRIMARY KEY,
    tipovista varchar(50) NOT NULL,
    idoperatore money NOT NULL,
    descrizioneVista varchar(100) NULL,
    xmlVista varchar(max) NULL
)
GO

-- The reports, by the codes that frmMain.cbMostra_Click maps to a report class.
CREATE TABLE dbo.Reports (
    idreport varchar(10) NOT NULL PRIMARY KEY,
    descrizioneReport varchar(100) NULL
)
GO

INSERT INTO dbo.Reports (idreport, descrizioneReport) VALUES
    ('a', 'Tessere per Società'),
    ('b', 'Fasce di Età'),
    ('c', 'Fasce di Età per Lega'),
    ('d', 'Tipi Adesioni'),
    ('e', 'Discipline per Tipo Tessera'),
    ('f', 'Comitati per disciplina'),
    ('g', 'Comitati per lega'),
    ('h', 'Comitati per lega e Tipo Tessera'),
    ('i', 'Comitati per Comune di Residenza e Disciplina'),
    ('l', 'Comitati per Comune di Nascita e Disciplina')
GO

-- Every operator sees every report.
CREATE PROCEDURE dbo.GetReports
    @idoperatore money
AS
    SELECT idreport, descrizioneReport FROM dbo.Reports ORDER BY idreport
GO

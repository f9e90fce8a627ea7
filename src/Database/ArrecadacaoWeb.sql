-- Arrecadacao: the taxpayers' web portal database (MySQL / MariaDB), reached through
-- CadSis.conn_internet (MySqlCommand / MySqlDataAdapter). Every table the program's MySQL queries
-- use, with the columns and types worked out from those queries. Tables in alphabetical order.
-- tb_abertura, tb_socios_abertura and tb_cnae_abertura are copied by position (SqlBulkCopy without
-- column mappings) into tb_web_abertura, tb_web_socios_abertura and tb_web_cnae_abertura of the
-- SQL Server database, so both sides keep the same column order.

CREATE TABLE atividades (
    CODIGO varchar(6) NULL,
    DESCRICAO varchar(255) NULL,
    aliquota decimal(15,2) NULL,
    regime varchar(50) NULL
);

CREATE TABLE boletos (
    numerodoc int NULL,
    datageracao datetime NULL,
    cpfcnpj varchar(14) NULL,
    valortotal decimal(15,2) NULL,
    datavencto datetime NULL,
    banco int NULL,
    descricao varchar(255) NULL,
    processamento varchar(25) NULL,
    nossonumero bigint NULL,
    dvnossonumero bigint NULL,
    codigocedente varchar(255) NULL,
    linhadigitavel varchar(255) NULL,
    barracompensacao varchar(255) NULL,
    nossonumero1 varchar(255) NULL,
    parcela int NULL,
    codigobarra varchar(255) NULL,
    codigob1 varchar(11) NULL,
    verific1 varchar(1) NULL,
    codigob2 varchar(11) NULL,
    verific2 varchar(1) NULL,
    codigob3 varchar(11) NULL,
    verific3 varchar(1) NULL,
    codigob4 varchar(11) NULL,
    verific4 varchar(1) NULL,
    dtpagamento date NULL
);

CREATE TABLE cadfiscal (
    codigo int NULL,
    cpfcnpj varchar(14) NULL,
    RAZAOSOCIAL varchar(255) NULL,
    endereco varchar(255) NULL,
    numero varchar(10) NULL,
    bairro varchar(100) NULL,
    cep varchar(10) NULL,
    cidade varchar(150) NULL,
    estado varchar(2) NULL,
    telefone varchar(20) NULL,
    dataimportacao datetime NULL,
    inscricaoestadual varchar(20) NULL,
    inscricaomunicipal varchar(20) NULL,
    regime varchar(50) NULL,
    dtabertura varchar(10) NULL,
    optantesimples varchar(1) NULL
);

CREATE TABLE cliente (
    BAIRRO varchar(255) NULL,
    CEP varchar(10) NULL,
    CIDADE varchar(255) NULL,
    COMPLEMENTO varchar(255) NULL,
    CPFCNPJ varchar(20) NULL,
    EMAIL varchar(255) NULL,
    ENDERECO varchar(255) NULL,
    INSCRESTADUAL varchar(255) NULL,
    INSCRMUNICIPAL varchar(255) NULL,
    NUMERO int NULL,
    RAZAOSOCIAL varchar(255) NULL,
    TELEFONE varchar(255) NULL,
    UF varchar(255) NULL
);

CREATE TABLE declaracao_servicos (
    ano_competencia int NULL,
    codigo int NULL,
    cpfcnpj varchar(14) NULL,
    data_geracao datetime NULL,
    DATACANCELAMENTO datetime NULL,
    mes_competencia int NULL,
    NUMEROCONTROLE int NULL,
    StatusNF int NULL,
    VALORRECOLHER decimal(15,2) NULL,
    VALORTOTALBASE decimal(15,2) NULL
);

CREATE TABLE escrituracao (
    BAIRROPREST varchar(255) NULL,
    CEPPREST varchar(10) NULL,
    CIDADEPREST varchar(255) NULL,
    codigonf varchar(255) NULL,
    CPFCNPJPREST varchar(20) NULL,
    cpfcnpjtomador varchar(14) NULL,
    DATACANCELAMENTO datetime NULL,
    dataemissao datetime NULL,
    DATAESCRITURACAO datetime NULL,
    ENDPREST varchar(255) NULL,
    ESTADOPREST varchar(255) NULL,
    NOMEPREST varchar(255) NULL,
    numerocontrole int NULL,
    NUMEROPREST int NULL,
    SERIENF varchar(255) NULL,
    StatusNF int NULL,
    TELEFONEPREST varchar(255) NULL,
    tipoescrituracao varchar(255) NULL
);

CREATE TABLE escrituracao_itens (
    ALIQUOTA decimal(18,6) NULL,
    DESCRICAOSERVICO varchar(255) NULL,
    NUMEROCONTROLE int NULL,
    retido varchar(255) NULL,
    VALOR decimal(15,2) NULL,
    valoriss decimal(15,2) NULL
);

CREATE TABLE fr_usuario (
    USR_CODIGO int NULL,
    usr_login varchar(255) NULL,
    USR_SENHA varchar(255) NULL,
    USR_ADMINISTRADOR varchar(255) NULL,
    usr_tipo_expiracao varchar(255) NULL,
    USR_NOME varchar(255) NULL,
    USR_INICIO_EXPIRACAO varchar(255) NULL,
    usr_dias_expiracao int NULL
);

CREATE TABLE fr_usuario_grupo (
    GRP_CODIGO int NULL,
    SIS_CODIGO varchar(255) NULL,
    USR_codigo int NULL
);

CREATE TABLE fr_usuario_sistema (
    USR_codigo int NULL,
    SIS_CODIGO varchar(255) NULL,
    USS_ACESSO_EXTERNO varchar(255) NULL,
    USS_ADMINISTRADOR varchar(255) NULL,
    USS_ACESSO_MAKER varchar(255) NULL,
    USS_CRIAR_FORMULARIO varchar(255) NULL,
    USS_CRIAR_RELATORIO varchar(255) NULL,
    USS_ACESSAR varchar(255) NULL,
    USS_CRIAR_REGRA varchar(255) NULL
);

CREATE TABLE itens_declaracao (
    ALIQUOTA decimal(18,6) NULL,
    ATIVIDADE varchar(255) NULL,
    cidadeservico varchar(255) NULL,
    DESCRICAOSERVICO varchar(255) NULL,
    identrada varchar(255) NULL,
    iss_tomador decimal(15,2) NULL,
    issservico decimal(15,2) NULL,
    NUMEROCONTROLE int NULL,
    VALORSERVICO decimal(15,2) NULL
);

CREATE TABLE itens_nota (
    numerocontrole int NULL,
    atividade varchar(255) NULL,
    descricaoservico varchar(255) NULL,
    aliquota decimal(15,2) NULL,
    valorservico decimal(15,2) NULL,
    issservico decimal(15,2) NULL,
    cidadeservico varchar(255) NULL,
    iss_tomador int NULL,
    IDENTRADA int NOT NULL AUTO_INCREMENT PRIMARY KEY
);

CREATE TABLE notas_emitidas (
    codigonf int NULL,
    cpfcnpj varchar(14) NULL,
    statusnf int NULL,
    razaosocial varchar(255) NULL,
    bairro varchar(255) NULL,
    cep varchar(10) NULL,
    cidade varchar(255) NULL,
    cofinsaliquota decimal(15,2) NULL,
    cofinsbase decimal(15,2) NULL,
    COMPLEMENTO varchar(255) NULL,
    cpfcnpjdest varchar(20) NULL,
    csllaliquota decimal(15,2) NULL,
    csllbase decimal(15,2) NULL,
    datacancelamento datetime NULL,
    dataemissao datetime NULL,
    descontoincondicional decimal(15,2) NULL,
    email varchar(255) NULL,
    endereco varchar(255) NULL,
    estado varchar(255) NULL,
    informacoesadicionais varchar(255) NULL,
    INSCREST varchar(255) NULL,
    INSCRMUNICIPAL varchar(255) NULL,
    inssaliquota decimal(15,2) NULL,
    inssbase decimal(15,2) NULL,
    irrfaliquota decimal(15,2) NULL,
    irrfbase decimal(15,2) NULL,
    NUMERO varchar(255) NULL,
    numerocontrole int NULL,
    observacaoadicional longtext NULL,
    outrosdescontos decimal(15,2) NULL,
    pisaliquota decimal(15,2) NULL,
    pisbase decimal(15,2) NULL,
    RPS varchar(255) NULL,
    telefone varchar(255) NULL,
    valordocumento decimal(15,2) NULL,
    valorissqn decimal(15,2) NULL,
    VALORLIQUIDOAPAGAR decimal(15,2) NULL,
    valorrecolher decimal(15,2) NULL,
    valorretido decimal(15,2) NULL,
    vlrcofins decimal(15,2) NULL,
    vlrcsll decimal(15,2) NULL,
    vlrinss decimal(15,2) NULL,
    vlrirrf decimal(15,2) NULL,
    vlrpis decimal(15,2) NULL
);

CREATE TABLE tb_abertura (
    id int NOT NULL AUTO_INCREMENT PRIMARY KEY,
    cod_empresa int NULL,
    data_geracao datetime NULL,
    tipo_abertura int NULL,
    cpf_cnpj varchar(20) NULL,
    nome_raz varchar(255) NULL,
    email varchar(255) NULL,
    status varchar(30) NULL
);

CREATE TABLE tb_cnae_abertura (
    id int NULL,
    id_abertura int NULL
);

CREATE TABLE tb_encerramento (
    ano_ref int NULL,
    cpfcnpj varchar(20) NULL,
    data_solicitacao datetime NULL,
    mes_ref int NULL,
    n_guia varchar(255) NULL,
    situacao int NULL,
    status varchar(255) NULL,
    tipo int NULL,
    valor_corrigido decimal(15,2) NULL,
    valor_total_iss decimal(15,2) NULL,
    vencimento datetime NULL,
    wid int NULL
);

CREATE TABLE tb_encerramento_det (
    id_encerramento int NULL,
    numero_controle int NULL
);

CREATE TABLE tb_encerramento_replicas (
    id int NOT NULL AUTO_INCREMENT PRIMARY KEY,
    id_encerramento int NULL,
    data datetime NULL,
    tipo varchar(255) NULL,
    descricao varchar(255) NULL
);

CREATE TABLE tb_estados (
    EstadoID int NULL,
    EstadoSigla varchar(2) NULL
);

CREATE TABLE tb_ibge (
    cidade varchar(255) NULL,
    estado int NULL,
    ibge varchar(255) NULL
);

CREATE TABLE tb_informacoes (
    id int NOT NULL AUTO_INCREMENT PRIMARY KEY,
    codigo_cliente int NULL,
    data_hora_enviado datetime NULL,
    data_resposta datetime NULL,
    duvida varchar(255) NULL,
    email varchar(255) NULL,
    nome varchar(255) NULL,
    respondido varchar(1) NULL
);

CREATE TABLE tb_socios_abertura (
    id int NULL,
    id_abertura int NULL
);

CREATE TABLE vencto_nota (
    numerocontrole int NULL,
    numeroparcela int NULL,
    datavencto varchar(255) NULL,
    valorfatura decimal(15,2) NULL,
    IDENTRADA int NOT NULL AUTO_INCREMENT PRIMARY KEY
);

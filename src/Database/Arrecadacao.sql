-- Arrecadacao: the SQL Server database (catalog of conn / conn_temp / rel_caminho).
-- T-SQL, SQL Server dialect. Every table the program's SQL Server queries use, with the columns
-- and types worked out from those queries (select lists, WHERE/ORDER BY/JOIN, INSERT column lists
-- and values, UPDATE SET, the DataRow reads after a query, the parameters' SqlDbType and the VB
-- values they carry). Tables are in alphabetical order, one column per line.
-- Some tables take INSERT ... VALUES without a column list (or SqlBulkCopy without mappings):
-- their columns stand in the order those statements use, and an identity key stands last.
-- The tables whose names start with "_" (and boletos, notas_faturadas, recadastramento,
-- ip_his_vvenal, cadastrofiscalunico, fi_itens) hold the data that the conversion screens
-- (FrmConversao, FrmConversaoNota, dbImportaBaixas) read from a former system's export.
-- The temporary #tables are created by the program itself. The PDF store is a separate catalog:
-- ArrecadacaoPdf.sql. The taxpayers' web portal is MySQL: ArrecadacaoWeb.sql.

CREATE TABLE dbo._contribuinte (
    adesaosimples varchar(255) NULL,
    aprovado varchar(255) NULL,
    ativo varchar(255) NULL,
    avulso varchar(255) NULL,
    cadastrocevs int NULL,
    capitalregistrado varchar(255) NULL,
    chaveprestador varchar(255) NULL,
    codigo int NULL,
    contador varchar(255) NULL,
    cpfcnpj varchar(20) NULL,
    dataabertura datetime NULL,
    [dataabertura (1)] datetime NULL,
    databaixa datetime NULL,
    dataexclusaosimples datetime NULL,
    datasituacaocadastral datetime NULL,
    dtacad datetime NULL,
    dtaencerramento datetime NULL,
    email varchar(255) NULL,
    inscricaoestadual varchar(255) NULL,
    inscricaomunicipal varchar(255) NULL,
    isentoalvara varchar(255) NULL,
    liberadocupom varchar(255) NULL,
    mei varchar(255) NULL,
    nfsemtomador varchar(255) NULL,
    nire varchar(255) NULL,
    nome varchar(255) NULL,
    nomefantasia varchar(255) NULL,
    numerofuncionario int NULL,
    obs varchar(max) NULL,
    regime varchar(255) NULL,
    registroprofissional varchar(255) NULL,
    simples varchar(255) NULL,
    situacao varchar(255) NULL,
    tamanhoestabelecimento varchar(255) NULL,
    tipo int NULL,
    tributacao varchar(255) NULL,
    tributacaoalvara varchar(255) NULL,
    valoralvara numeric(15,2) NULL
)
GO

CREATE TABLE dbo.[_contribuinte-atividadeeconomica] (
    ativo int NULL,
    codigocontribuinte int NULL,
    cpfcnpj varchar(20) NULL,
    item varchar(255) NULL,
    nome varchar(255) NULL
)
GO

CREATE TABLE dbo.[_contribuinte-cnae] (
    ativo int NULL,
    codigocontribuinte int NULL,
    contribuinte int NULL,
    cpfcnpj varchar(20) NULL,
    dtacad datetime NULL,
    nome varchar(255) NULL,
    obs varchar(max) NULL,
    principal int NULL
)
GO

CREATE TABLE dbo.[_contribuinte-endereco] (
    ativo int NULL,
    bairro varchar(255) NULL,
    cep varchar(10) NULL,
    cidade varchar(255) NULL,
    codigocontribuinte int NULL,
    complemento varchar(255) NULL,
    dtacad datetime NULL,
    logradouro varchar(255) NULL,
    numero int NULL,
    obs varchar(max) NULL,
    tipo int NULL,
    uf varchar(255) NULL
)
GO

CREATE TABLE dbo.[_contribuintes-telefones] (
    ativo int NULL,
    codigocontribuinte int NULL,
    ddd varchar(255) NULL,
    numero int NULL,
    tipo varchar(255) NULL
)
GO

CREATE TABLE dbo._itens (
    cpfcnpj varchar(20) NULL,
    descricao varchar(255) NULL,
    numero int NULL,
    quantidade int NULL,
    valor numeric(15,2) NULL
)
GO

CREATE TABLE dbo._notas (
    ativo int NULL,
    cidadetomador varchar(255) NULL,
    codigocontribuinte int NULL,
    cpfcnpj varchar(20) NULL,
    dtaservico datetime NULL,
    estadotomador varchar(255) NULL,
    numero int NULL,
    tomador varchar(255) NULL,
    tomadorcep varchar(255) NULL,
    tomadorcpfcnpj varchar(20) NULL,
    tomadorinscricaoestadual varchar(255) NULL,
    tomadorinscricaomunicipal varchar(255) NULL,
    tomadornumero varchar(255) NULL,
    tomadorrua varchar(255) NULL,
    valor numeric(15,2) NULL
)
GO

CREATE TABLE dbo.boletos (
    numerodoc int NULL,
    datageracao datetime NULL,
    cpfcnpj varchar(14) NULL,
    valortotal numeric(15,2) NULL,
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
    dtpagamento datetime NULL
)
GO

CREATE TABLE dbo.cadastrofiscalunico (
    cidade int NULL,
    contribuinte int NULL,
    cpfcnpj varchar(20) NULL,
    logradouro int NULL,
    rn int NULL,
    uf int NULL
)
GO

CREATE TABLE dbo.fi_itens (
    acre_its varchar(255) NULL,
    cod_div_its int NULL,
    cod_lan_its bigint NULL,
    corre_its varchar(255) NULL,
    juros_its numeric(15,2) NULL,
    multa_its numeric(15,2) NULL,
    parcela_its int NULL,
    valor_its numeric(15,2) NULL
)
GO

CREATE TABLE dbo.ip_his_vvenal (
    ano_hvv int NULL,
    areedi_hvv varchar(255) NULL,
    areterri_hvv varchar(255) NULL,
    cod_ipt_hvv int NULL
)
GO

CREATE TABLE dbo.nfs_boleto (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data_geracao datetime NULL,
    id_usuario int NULL,
    cpfcnpj varchar(20) NULL,
    id_tipo_arrecadacao int NULL,
    vencimento_guia datetime NULL,
    valor numeric(15,2) NULL,
    periodo_ini datetime NULL,
    periodo_fim datetime NULL,
    nossonumero bigint NULL,
    parcela int NULL,
    data_extorno datetime NULL,
    id_usuario_extorno int NULL,
    motivo_extorno varchar(255) NULL,
    tipo varchar(255) NULL,
    ano_competencia int NULL,
    mes_competencia int NULL,
    seqsistema int NULL
)
GO

CREATE TABLE dbo.nfs_encerramento_movimento (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data_geracao datetime NULL,
    id_usuario int NULL,
    cpfcnpj varchar(20) NULL,
    vencimento datetime NULL,
    periodo_ini datetime NULL,
    periodo_fim datetime NULL,
    data_estorno datetime NULL,
    id_usuario_estorno int NULL,
    motivo_estorno varchar(255) NULL,
    tipo varchar(255) NULL,
    ano_competencia int NULL,
    mes_competencia int NULL,
    seqsistema int NULL
)
GO

CREATE TABLE dbo.nfs_livro_fiscal (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    codigoverificacao varchar(255) NULL,
    prestadorcpfcnpj varchar(20) NULL,
    referenciaano varchar(255) NULL,
    referenciames varchar(255) NULL,
    situacao int NULL,
    encerramentodata datetime NULL,
    encerramentoip varchar(255) NULL,
    estornodata datetime NULL,
    estornoip varchar(255) NULL,
    boletoid int NULL,
    encerramentoid int NULL
)
GO

CREATE TABLE dbo.nfs_livro_fiscal_log (
    livroid int NULL,
    notaid int NULL
)
GO

CREATE TABLE dbo.nfs_log (
    logdata datetime NULL,
    logip varchar(255) NULL,
    nfsid int NULL,
    nfsstatus int NULL,
    boletonossonumero bigint NULL,
    boletovencimento datetime NULL,
    referenciames int NULL,
    referenciaano int NULL,
    idboleto int NULL,
    idencerramento int NULL
)
GO

CREATE TABLE dbo.nfs_municipio_ibge (
    cidade varchar(255) NULL,
    estado varchar(255) NULL,
    ibge varchar(255) NULL
)
GO

CREATE TABLE dbo.nfs_nota (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    numeronfs int NULL,
    dataemissaonfs datetime NULL,
    prestadorcpfcnpj varchar(14) NULL,
    valorservicos numeric(15,2) NULL,
    tomadorcpfcnpj varchar(14) NULL,
    tomadorrazaosocial varchar(150) NULL,
    tomadorinscricaomunicipal varchar(15) NULL,
    tomadorinscricaoestadual varchar(15) NULL,
    tomadorendereco varchar(125) NULL,
    tomadorendereconumero varchar(10) NULL,
    tomadorenderecocep varchar(9) NULL,
    tomadorenderecocidadecod int NULL,
    tomadorenderecouf varchar(2) NULL,
    aliquotaservicos numeric(18,6) NULL,
    codigoverificacao varchar(255) NULL,
    competencia datetime NULL,
    issretido numeric(15,2) NULL,
    itemlistaservico varchar(255) NULL,
    municipioincidenciacod int NULL,
    optantesimplesnacional int NULL,
    prestadorrazaosocial varchar(255) NULL,
    status int NULL,
    tomadoremail varchar(255) NULL,
    tomadorenderecobairro varchar(255) NULL,
    tomadorenderecocidade varchar(255) NULL,
    tomadortelefone varchar(255) NULL,
    valordeducoes numeric(15,2) NULL,
    valoriss numeric(15,2) NULL,
    valorissretido numeric(15,2) NULL,
    valorrecolher numeric(15,2) NULL
)
GO

CREATE TABLE dbo.nfs_servicos (
    idnfs int NULL,
    discriminacao varchar(2000) NULL,
    valorunitario numeric(15,2) NULL,
    quantidade int NULL
)
GO

CREATE TABLE dbo.notas_faturadas (
    cnpjcpf varchar(20) NULL,
    numerodoc int NULL,
    razaonome varchar(255) NULL
)
GO

CREATE TABLE dbo.recadastramento (
    cadastro int NULL,
    edificacao numeric(15,2) NULL,
    terreno numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_agua_altconsumo (
    ano int NULL,
    mes int NULL,
    cadastro int NULL,
    consumo_ant int NULL,
    consumo int NULL,
    observacao varchar(max) NULL,
    data datetime NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_agua_arquivo_exportacao (
    ano_referencia int NULL,
    mes_referencia int NULL,
    vencimento datetime NULL,
    proxima_fatura datetime NULL,
    razao int NULL,
    rota int NULL,
    leiturista int NULL,
    mensagem varchar(max) NULL,
    data_geracao datetime NULL,
    usuario_geracao int NULL,
    nome_arquivo varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_agua_arquivo_leitura (
    nome_arquivo varchar(255) NULL,
    tipo_arquivo varchar(255) NULL,
    data datetime NULL,
    usuario int NULL,
    exercicio int NULL,
    mes int NULL,
    seqsistema varchar(255) NULL,
    linha varchar(255) NULL,
    sobrepor_leitura bit NULL
)
GO

CREATE TABLE dbo.tb_agua_arquivo_log_erros (
    arquivo varchar(255) NULL,
    mes int NULL,
    ano int NULL,
    vencimento datetime NULL,
    seqsistema int NULL,
    mensagem_erro varchar(max) NULL,
    data_erro datetime NULL,
    usuario int NULL,
    leitura varchar(255) NULL,
    financeiro varchar(255) NULL,
    calculo varchar(255) NULL,
    tipo_arquivo varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_agua_arquivo_rota_log (
    mes int NULL,
    ano int NULL,
    arquivo varchar(255) NULL,
    leiturista int NULL,
    logradouro int NULL,
    data datetime NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_agua_beneficios (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cadastro bigint NULL,
    codigo_beneficio int NULL,
    descricao varchar(150) NULL,
    data_beneficio datetime NULL,
    data_termino datetime NULL,
    usuario int NULL,
    inclusao datetime NULL,
    exclusao datetime NULL,
    usuario_exclu int NULL
)
GO

CREATE TABLE dbo.tb_agua_categoria (
    codigo int NULL,
    descricao varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_agua_faixa_valores (
    categoria bigint NULL,
    exercicio int NULL,
    limite_fin numeric(15,2) NULL,
    tipo_cobranca varchar(255) NULL,
    valor numeric(15,2) NULL,
    valor_esgoto numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_agua_impressao_arq (
    lote int NULL,
    data_geracao datetime NULL,
    id_usuario int NULL,
    ano_referente int NULL,
    mes_referente int NULL,
    mensagem1 varchar(max) NULL,
    mensagem2 varchar(max) NULL,
    mensagem3 varchar(max) NULL,
    mensagem4 varchar(max) NULL,
    tipo_arrecadacao int NULL
)
GO

CREATE TABLE dbo.tb_agua_impressao_arq_detalhe (
    lote int NULL,
    sequencia bigint NULL,
    cadastro bigint NULL,
    contribuinte bigint NULL,
    logradouro int NULL,
    numero varchar(10) NULL,
    valor numeric(15,2) NULL,
    vencimento datetime NULL,
    nossonumero varchar(30) NULL,
    dv_nossonumero varchar(1) NULL,
    convenio_cedente varchar(50) NULL,
    linha_digitavel varchar(100) NULL,
    barra_compensacao varchar(100) NULL,
    banco varchar(3) NULL
)
GO

CREATE TABLE dbo.tb_agua_isencao (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    periodo_ini datetime NULL,
    periodo_fin datetime NULL,
    consumo_ini int NULL,
    consumo_fin int NULL,
    lei_decreto varchar(255) NULL,
    usuario int NULL,
    data_cadastro datetime NULL,
    data_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_agua_notificacao_corte (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data_geracao datetime NULL,
    usuario int NULL,
    codigo_texto int NULL,
    seqsistema bigint NULL,
    data_exclusao datetime NULL,
    motivo_exclusao varchar(255) NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_agua_notificacao_corte_det (
    id_notificacao int NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    vencimento datetime NULL,
    valor numeric(15,2) NULL,
    valor_correcao numeric(15,2) NULL,
    valor_multa numeric(15,2) NULL,
    valor_juros numeric(15,2) NULL,
    valor_sugerido numeric(15,2) NULL,
    nossonumero bigint NULL
)
GO

CREATE TABLE dbo.tb_agua_os (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data_hora_abertura datetime NULL,
    usuario_abertura int NULL,
    codigo_servico int NULL,
    codigo_ocorrencia int NULL,
    cadastro_ligacao bigint NULL,
    observacoes varchar(max) NULL,
    valor_servico numeric(15,2) NULL,
    qtd_parcela int NULL,
    prioridade varchar(255) NULL,
    previsao_conclusao datetime NULL,
    contribuinte_requerente bigint NULL,
    ano_inicio_cobranca int NULL,
    mes_inicio_cobranca int NULL,
    concluido datetime NULL,
    conclusao varchar(255) NULL,
    data_liberacao datetime NULL,
    dtexclusao datetime NULL,
    usuario_conclusao int NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_agua_os_parcelas (
    id_os bigint NULL,
    codigo_servico int NULL,
    ano_vencimento int NULL,
    mes_vencimento int NULL,
    parcela int NULL,
    valor numeric(15,2) NULL,
    cadastro_ligacao bigint NULL,
    dtexclusao datetime NULL
)
GO

CREATE TABLE dbo.tb_agua_rotaleitura (
    leiturista int NULL,
    logradouro int NULL,
    sequencia int NULL,
    rota int NULL
)
GO

CREATE TABLE dbo.tb_agua_vinculo_parcelamento (
    id_parcelamento int NULL,
    cadastro bigint NULL,
    ano_vencimento int NULL,
    mes_vencimento int NULL,
    nossonumero bigint NULL,
    total_parcela numeric(15,2) NULL,
    parcela int NULL,
    vencimento_parcelamento datetime NULL,
    valor numeric(15,2) NULL,
    usuario int NULL,
    dt_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_alteracoes_valores (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    tributo int NULL,
    valor_anterior numeric(15,2) NULL,
    valor_atual numeric(15,2) NULL,
    data_alteracao datetime NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_alteracoes_vencimento (
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    vencimento datetime NULL,
    novo_vencimento datetime NULL,
    data_alteracao datetime NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_analise_agua (
    exercicio int NULL,
    mes int NULL,
    setor int NULL,
    valor1 varchar(30) NULL,
    valor2 varchar(30) NULL,
    valor3 varchar(30) NULL,
    valor4 varchar(30) NULL,
    valor5 varchar(30) NULL,
    valor6 varchar(30) NULL,
    valor7 varchar(30) NULL
)
GO

CREATE TABLE dbo.tb_anormalidade_agua (
    codigo int NULL,
    descricao varchar(150) NULL,
    observacao varchar(max) NULL,
    m3_inicial int NULL,
    m3_proximo int NULL,
    m3_maximo int NULL,
    zerar_leitura_ant varchar(3) NULL,
    media varchar(1) NULL
)
GO

CREATE TABLE dbo.tb_anormalidade_iptu (
    codigo int NULL,
    descricao varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_autenticacao (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ano int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    data_hora varchar(255) NULL,
    mes int NULL,
    pagamento datetime NULL,
    parcela int NULL,
    seqsistema int NULL,
    sistema int NULL,
    tipo varchar(255) NULL,
    usuario int NULL,
    valor numeric(15,2) NULL,
    valor_pago numeric(15,2) NULL,
    vencimento datetime NULL
)
GO

CREATE TABLE dbo.tb_backup_automatico (
    data datetime NULL,
    dia_semana varchar(255) NULL,
    ip varchar(255) NULL,
    hostname varchar(255) NULL,
    usuario int NULL,
    data_hora datetime NULL,
    nome_backup varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_backup_caminho (
    caminho_servidor varchar(255) NULL,
    caminho_compartilhado varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_basetab_fiscal (
    baseiss numeric(15,2) NULL,
    basetll numeric(15,2) NULL,
    cod_tributo_iss numeric(15,2) NULL,
    exercicio int NULL,
    valor_fixo_tributo_iss numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_boletim_leitura (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    codigo_leiturista int NULL,
    data_geracao datetime NULL,
    exercicio int NULL,
    mes int NULL,
    ordem int NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_boletim_leitura_det (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cadastro int NULL,
    hidrometro varchar(255) NULL,
    id_boletim_leitura bigint NULL,
    leitura_anterior int NULL,
    numero int NULL,
    sequencia int NULL
)
GO

CREATE TABLE dbo.tb_cadastro_estrada (
    alqueires numeric(15,2) NULL,
    cadastro bigint NULL,
    cep varchar(10) NULL,
    cidade varchar(255) NULL,
    contribuinte float NULL,
    hectares numeric(15,2) NULL,
    incra varchar(255) NULL,
    localizacao varchar(255) NULL,
    nome_propriedade varchar(255) NULL,
    uf varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_cadastro_financeiro (
    contribuinte bigint NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    vencimento datetime NULL,
    valor_pago numeric(15,2) NULL,
    valor_desconto numeric(15,2) NULL,
    valor_juros numeric(15,2) NULL,
    valor_multa numeric(15,2) NULL,
    valor_correcao numeric(15,2) NULL,
    valor_outros numeric(15,2) NULL,
    pagamento datetime NULL,
    data_inscricao_divida datetime NULL,
    livro_numero int NULL,
    livro_folha int NULL,
    data_parcelamento datetime NULL,
    id_banco_baixa int NULL,
    id_usuario_baixa int NULL,
    valor_cancelado numeric(15,2) NULL,
    nossonumero bigint NULL,
    ano_certidao int NULL,
    numero_certidao bigint NULL,
    correcao_parcelamento numeric(15,2) NULL,
    multa_parcelamento numeric(15,2) NULL,
    juros_parcelamento numeric(15,2) NULL,
    cddivida_parc int NULL,
    cdsubdivida_parc int NULL,
    desconto_parcelamento numeric(15,2) NULL,
    honorario_parcelamento numeric(15,2) NULL,
    cod_divida bigint NULL,
    codigo_isencao_cancelamento int NULL,
    codigo_movimento int NULL,
    codigobaixa int NULL,
    data_cancelamento datetime NULL,
    data_credito datetime NULL,
    data_execucao_movto datetime NULL,
    data_inclusao_divida datetime NULL,
    hora_baixa datetime NULL,
    id_execucao_movto int NULL,
    matricula_div bigint NULL,
    nrparcelamento bigint NULL,
    pagto_duplicado varchar(255) NULL,
    sistema_div int NULL,
    status varchar(255) NULL,
    tipo_baixa varchar(255) NULL,
    tp_par int NULL,
    valor_sugerido numeric(15,2) NULL,
    wcddivida bigint NULL,
    wcdsubdivida int NULL,
    wcoddivlan bigint NULL
)
GO

CREATE TABLE dbo.tb_cadastro_financeiro_seq (
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    tributo int NULL,
    vencimento datetime NULL,
    pagamento datetime NULL,
    valor numeric(15,2) NULL,
    valor_pago numeric(15,2) NULL,
    valor_desconto numeric(15,2) NULL,
    valor_correcao numeric(15,2) NULL,
    valor_multa numeric(15,2) NULL,
    valor_juros numeric(15,2) NULL,
    valor_outros numeric(15,2) NULL,
    correcao_parcelamento numeric(15,2) NULL,
    multa_parcelamento numeric(15,2) NULL,
    juros_parcelamento numeric(15,2) NULL,
    desconto_parcelamento numeric(15,2) NULL,
    honorario_parcelamento numeric(15,2) NULL,
    cod_divida bigint NULL,
    codigo_isencao_cancelamento int NULL,
    data_cancelamento datetime NULL,
    tp_par bigint NULL,
    valor_acrescimo numeric(15,2) NULL,
    valor_honorarios numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_cadastro_fiscal (
    cadastro bigint NULL,
    contribuinte int NULL,
    razaosocial varchar(200) NULL,
    nomefantasia varchar(200) NULL,
    pessoa varchar(20) NULL,
    data_abertura datetime NULL,
    cpfcnpj varchar(14) NULL,
    rg varchar(14) NULL,
    inscr_estadual varchar(20) NULL,
    logradouro int NULL,
    numero varchar(10) NULL,
    bairro varchar(200) NULL,
    complemento varchar(200) NULL,
    cidade int NULL,
    uf int NULL,
    cep varchar(9) NULL,
    tel_residencial varchar(14) NULL,
    tel_comercial varchar(14) NULL,
    celular varchar(14) NULL,
    inscr_municipal varchar(20) NULL,
    atividade_principal varchar(255) NULL,
    data_cancelamento datetime NULL,
    qtd_funcionario int NULL,
    area_predio numeric(18,6) NULL,
    codigo_isencao int NULL,
    codigo_mensagem int NULL,
    endereco_entrega varchar(200) NULL,
    numero_entrega varchar(10) NULL,
    bairro_entrega varchar(200) NULL,
    complemento_entrega varchar(200) NULL,
    uf_entrega int NULL,
    cidade_entrega int NULL,
    cep_entrega varchar(9) NULL,
    codigo_escritorio int NULL,
    regime varchar(55) NULL,
    notaeletronica varchar(3) NULL,
    data_mei_simples datetime NULL,
    horario_func_ini varchar(50) NULL,
    horario_func_fin varchar(50) NULL,
    cod_tipocadastro int NULL,
    horasabini varchar(10) NULL,
    horasabfin varchar(10) NULL,
    horadomini varchar(10) NULL,
    horadomfin varchar(10) NULL,
    horaferini varchar(10) NULL,
    horaferfin varchar(10) NULL,
    optante_simples varchar(1) NULL,
    fora_municipio varchar(1) NULL,
    sociedade_simples varchar(1) NULL,
    anexo_simples int NULL,
    exigibilidade_iss int NULL,
    permissionario varchar(1) NULL,
    codigo_cnae_principal varchar(255) NULL,
    codigo_cnae_secundario varchar(255) NULL,
    viarapida_dataatualizacao datetime NULL,
    viarapida_dataimportacao datetime NULL,
    viarapida_usuarioatualizacao int NULL,
    viarapida_usuarioimportacao int NULL
)
GO

CREATE TABLE dbo.tb_cadastro_fiscal_alter (
    cadastro bigint NULL,
    contribuinte int NULL,
    razaosocial varchar(200) NULL,
    nomefantasia varchar(200) NULL,
    pessoa varchar(20) NULL,
    data_abertura datetime NULL,
    cpfcnpj varchar(14) NULL,
    rg varchar(14) NULL,
    inscr_estadual varchar(20) NULL,
    logradouro int NULL,
    numero varchar(10) NULL,
    bairro varchar(200) NULL,
    complemento varchar(200) NULL,
    cidade int NULL,
    uf int NULL,
    cep varchar(9) NULL,
    tel_residencial varchar(14) NULL,
    tel_comercial varchar(14) NULL,
    celular varchar(14) NULL,
    inscr_municipal varchar(20) NULL,
    atividade_principal varchar(255) NULL,
    data_cancelamento datetime NULL,
    qtd_funcionario int NULL,
    area_predio numeric(18,6) NULL,
    codigo_isencao int NULL,
    codigo_mensagem int NULL,
    endereco_entrega varchar(200) NULL,
    numero_entrega varchar(10) NULL,
    bairro_entrega varchar(200) NULL,
    complemento_entrega varchar(200) NULL,
    uf_entrega int NULL,
    cidade_entrega int NULL,
    cep_entrega varchar(9) NULL,
    codigo_escritorio int NULL,
    codigo_cnae_principal varchar(255) NULL,
    codigo_cnae_secundario varchar(255) NULL,
    regime varchar(55) NULL,
    notaeletronica varchar(3) NULL,
    data_mei_simples datetime NULL,
    horario_func_ini varchar(50) NULL,
    horario_func_fin varchar(50) NULL,
    cod_tipocadastro int NULL,
    horasabini varchar(10) NULL,
    horasabfin varchar(10) NULL,
    horadomini varchar(10) NULL,
    horadomfin varchar(10) NULL,
    horaferini varchar(10) NULL,
    horaferfin varchar(10) NULL,
    fora_municipio varchar(1) NULL,
    optante_simples varchar(1) NULL,
    sociedade_simples varchar(1) NULL,
    viarapida_dataimportacao datetime NULL,
    viarapida_usuarioimportacao int NULL,
    viarapida_dataatualizacao datetime NULL,
    viarapida_usuarioatualizacao int NULL,
    usuario int NULL,
    data_alteracao datetime NULL,
    exigibilidade_iss int NULL,
    permissionario varchar(1) NULL
)
GO

CREATE TABLE dbo.tb_cadastro_fiscal_cnae (
    cadastro bigint NULL,
    cnae varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_cadastro_fiscal_receitas (
    cadastro bigint NULL,
    sistema int NULL,
    cod_tributo int NULL,
    item_atividade varchar(50) NULL,
    calculo_piso bit NULL
)
GO

CREATE TABLE dbo.tb_cadastro_iptu (
    bairro varchar(255) NULL,
    bairro_entrega varchar(255) NULL,
    bice int NULL,
    cadastro bigint NULL,
    cep varchar(10) NULL,
    cep_entrega varchar(10) NULL,
    cib varchar(255) NULL,
    cidade int NULL,
    cidade_entrega int NULL,
    classiimovel varchar(255) NULL,
    cod_contrib_compromissario int NULL,
    codigo_estadoconservacao int NULL,
    codigo_isencao int NULL,
    codigo_logradouro int NULL,
    codigo_setor varchar(255) NULL,
    codigo_tipodeconstrucao int NULL,
    codigo_tipoimovel int NULL,
    codigocompromissario varchar(255) NULL,
    complemento varchar(255) NULL,
    complemento_entrega varchar(255) NULL,
    compromissario varchar(255) NULL,
    contribuinte int NULL,
    data_construcao datetime NULL,
    desconto_iptu numeric(15,2) NULL,
    desconto_tsu numeric(15,2) NULL,
    desconto_valorvenal numeric(15,2) NULL,
    dest_imovel varchar(255) NULL,
    edificacao numeric(15,2) NULL,
    edificacao_unidade numeric(15,2) NULL,
    endereco_entrega varchar(255) NULL,
    exercicio int NULL,
    face varchar(255) NULL,
    fracao_terreno numeric(18,6) NULL,
    frente numeric(15,2) NULL,
    inativo varchar(255) NULL,
    inscricao varchar(255) NULL,
    lado varchar(255) NULL,
    lote_escritura varchar(255) NULL,
    lote_inscricao varchar(255) NULL,
    loteamento varchar(255) NULL,
    numero varchar(255) NULL,
    numero_entrega varchar(255) NULL,
    pedologia numeric(15,2) NULL,
    qtd_casas int NULL,
    qtd_terrenos int NULL,
    quadra varchar(255) NULL,
    registro_cartorio varchar(255) NULL,
    secao varchar(255) NULL,
    telefone_contato varchar(255) NULL,
    terreno numeric(15,2) NULL,
    testada_imovel numeric(18,6) NULL,
    testada_taxa numeric(18,6) NULL,
    topografia numeric(15,2) NULL,
    uf int NULL,
    uf_entrega int NULL,
    unidade varchar(255) NULL,
    valor_referencia numeric(15,2) NULL,
    valor_venal_predial numeric(15,2) NULL,
    valor_venal_territorial numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_cadastro_iptu_alteracoes (
    exercicio int NULL,
    cadastro bigint NULL,
    inscricao varchar(255) NULL,
    unidade varchar(255) NULL,
    codigo_tipoimovel int NULL,
    registro_cartorio varchar(255) NULL,
    data_construcao datetime NULL,
    contribuinte int NULL,
    compromissario varchar(255) NULL,
    codigo_logradouro int NULL,
    numero varchar(255) NULL,
    codigo_setor varchar(255) NULL,
    complemento varchar(255) NULL,
    bairro varchar(255) NULL,
    loteamento varchar(255) NULL,
    quadra varchar(255) NULL,
    lote_inscricao varchar(255) NULL,
    lote_escritura varchar(255) NULL,
    uf int NULL,
    cidade int NULL,
    cep varchar(10) NULL,
    endereco_entrega varchar(255) NULL,
    numero_entrega varchar(255) NULL,
    bairro_entrega varchar(255) NULL,
    complemento_entrega varchar(255) NULL,
    uf_entrega int NULL,
    cidade_entrega int NULL,
    cep_entrega varchar(10) NULL,
    telefone_contato varchar(255) NULL,
    desconto_valorvenal numeric(15,2) NULL,
    desconto_iptu numeric(15,2) NULL,
    desconto_tsu numeric(15,2) NULL,
    codigo_isencao int NULL,
    terreno numeric(15,2) NULL,
    fracao_terreno numeric(18,6) NULL,
    edificacao numeric(15,2) NULL,
    edificacao_unidade numeric(15,2) NULL,
    testada_imovel numeric(18,6) NULL,
    testada_taxa numeric(18,6) NULL,
    topografia numeric(15,2) NULL,
    pedologia numeric(15,2) NULL,
    frente numeric(15,2) NULL,
    codigo_tipodeconstrucao int NULL,
    codigo_estadoconservacao int NULL,
    cod_contrib_compromissario int NULL,
    valor_venal_predial numeric(15,2) NULL,
    valor_venal_territorial numeric(15,2) NULL,
    data_cadastramento datetime NULL,
    usuario int NULL,
    secao varchar(255) NULL,
    face varchar(255) NULL,
    codigocompromissario varchar(255) NULL,
    inativo varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_cadastro_iptu_pontos (
    exercicio int NULL,
    cadastro bigint NULL,
    ponto int NULL,
    subponto int NULL
)
GO

CREATE TABLE dbo.tb_cadastro_iptu_pontos_alteracoes (
    exercicio int NULL,
    cadastro bigint NULL,
    ponto int NULL,
    subponto int NULL,
    data_alteracao datetime NULL
)
GO

CREATE TABLE dbo.tb_cadbanc (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    banco varchar(3) NULL,
    agencia varchar(20) NULL,
    conta varchar(30) NULL,
    descricao varchar(150) NULL,
    endereco varchar(200) NULL,
    numero varchar(10) NULL,
    bairro varchar(200) NULL,
    complemento varchar(200) NULL,
    cidade int NULL,
    uf int NULL,
    cep varchar(9) NULL,
    telefone varchar(14) NULL,
    contato varchar(14) NULL
)
GO

CREATE TABLE dbo.tb_cadexcesso_agua (
    exercicio int NULL,
    qtd_minima int NULL,
    qtd_maxima int NULL,
    valor_agua_resid numeric(15,2) NULL,
    valor_agua_comercial numeric(15,2) NULL,
    valor_agua_industrial numeric(15,2) NULL,
    valor_agua_outros numeric(15,2) NULL,
    valor_esgoto_resid numeric(15,2) NULL,
    valor_esgoto_comercial numeric(15,2) NULL,
    valor_esgoto_industrial numeric(15,2) NULL,
    valor_esgoto_outros numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_cadleitura_agua (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    exercicio int NULL,
    mes int NULL,
    cadastro bigint NULL,
    dataleitura datetime NULL,
    leitura int NULL,
    consumo int NULL,
    codigo_anormalidade int NULL,
    codigo_leiturista int NULL,
    leitura_anterior int NULL,
    total_dias int NULL,
    data_inclusao datetime NULL,
    usuario int NULL,
    data_leitura_anterior datetime NULL,
    media_consumo int NULL,
    importacao varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_cadleitura_agua_alter (
    exercicio int NULL,
    mes int NULL,
    cadastro bigint NULL,
    dataleitura datetime NULL,
    leitura int NULL,
    consumo int NULL,
    codigo_anormalidade int NULL,
    codigo_leiturista int NULL,
    leitura_anterior int NULL,
    total_dias int NULL,
    data_inclusao datetime NULL,
    usuario int NULL,
    data_leitura_anterior datetime NULL,
    media_consumo int NULL,
    data_alteracao datetime NULL,
    importacao varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_cadlig_agua (
    cadastro bigint NULL,
    contribuinte bigint NULL,
    compromissario varchar(150) NULL,
    cod_logradouro int NULL,
    numero varchar(10) NULL,
    bairro varchar(200) NULL,
    complemento varchar(200) NULL,
    cidade int NULL,
    uf int NULL,
    cep varchar(9) NULL,
    categoria int NULL,
    esgoto varchar(50) NULL,
    situacao varchar(50) NULL,
    numero_hidrometro varchar(50) NULL,
    quadra varchar(30) NULL,
    lote varchar(30) NULL,
    cod_setor int NULL,
    debito_automatico varchar(3) NULL,
    banco varchar(3) NULL,
    numero_conta varchar(30) NULL,
    endereco_entrega varchar(200) NULL,
    numero_entrega varchar(10) NULL,
    bairro_entrega varchar(200) NULL,
    complemento_entrega varchar(200) NULL,
    uf_entrega int NULL,
    cidade_entrega int NULL,
    cep_entrega varchar(9) NULL,
    vencimento_opc int NULL,
    codigo_isencao int NULL,
    data_instalacao_hidrometro datetime NULL,
    razao bigint NULL,
    rota bigint NULL,
    sequencia bigint NULL,
    codigo_cobranca int NULL,
    data_cadastro datetime NULL,
    sequencia_entrega int NULL,
    observacoes varchar(max) NULL,
    agencia_debito varchar(4) NULL,
    economias int NULL,
    cod_compromissario int NULL,
    lig_s_fat_conver bigint NULL
)
GO

CREATE TABLE dbo.tb_cadlig_agua_alter (
    cadastro bigint NULL,
    contribuinte bigint NULL,
    compromissario varchar(150) NULL,
    cod_logradouro int NULL,
    numero varchar(10) NULL,
    bairro varchar(200) NULL,
    complemento varchar(200) NULL,
    cidade int NULL,
    uf int NULL,
    cep varchar(9) NULL,
    categoria varchar(50) NULL,
    esgoto varchar(50) NULL,
    situacao varchar(50) NULL,
    numero_hidrometro varchar(50) NULL,
    quadra varchar(30) NULL,
    lote varchar(30) NULL,
    cod_setor int NULL,
    debito_automatico varchar(3) NULL,
    banco varchar(3) NULL,
    numero_conta varchar(30) NULL,
    endereco_entrega varchar(200) NULL,
    numero_entrega varchar(10) NULL,
    bairro_entrega varchar(200) NULL,
    complemento_entrega varchar(200) NULL,
    uf_entrega int NULL,
    cidade_entrega int NULL,
    cep_entrega varchar(9) NULL,
    vencimento_opc int NULL,
    codigo_isencao int NULL,
    data_instalacao_hidrometro datetime NULL,
    razao bigint NULL,
    rota bigint NULL,
    sequencia bigint NULL,
    codigo_cobranca int NULL,
    data_cadastro datetime NULL,
    sequencia_entrega int NULL,
    observacoes varchar(max) NULL,
    agencia_debito varchar(4) NULL,
    economias int NULL,
    cod_compromissario int NULL,
    usuario int NULL,
    data_alteracao datetime NULL
)
GO

CREATE TABLE dbo.tb_cadminimo_agua (
    exercicio int NULL,
    quantidade int NULL,
    valor_agua_resid numeric(15,2) NULL,
    valor_agua_comercial numeric(15,2) NULL,
    valor_agua_industrial numeric(15,2) NULL,
    valor_agua_outros numeric(15,2) NULL,
    valor_esgoto_resid numeric(15,2) NULL,
    valor_esgoto_comercial numeric(15,2) NULL,
    valor_esgoto_industrial numeric(15,2) NULL,
    valor_esgoto_outros numeric(15,2) NULL,
    valor_hidrometro numeric(15,2) NULL,
    valor_expediente numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_calculo_agua (
    exercicio int NULL,
    mes int NULL,
    cadastro bigint NULL,
    valor_agua numeric(15,2) NULL,
    valor_esgoto numeric(15,2) NULL,
    valor_expediente numeric(15,2) NULL,
    valor_servicos numeric(15,2) NULL,
    vencimento datetime NULL,
    data datetime NULL,
    usuario int NULL,
    consumo int NULL,
    codigo_cobranca int NULL,
    credito numeric(15,2) NULL,
    multajuros numeric(15,2) NULL,
    observacao varchar(max) NULL,
    valor_agua_isento numeric(15,2) NULL,
    valor_esgoto_isento numeric(15,2) NULL,
    valor_expediente_isento numeric(15,2) NULL,
    valor_servicos_isento numeric(15,2) NULL,
    data_exclusao datetime NULL,
    importacao varchar(255) NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_calculo_agua_alter (
    exercicio int NULL,
    mes int NULL,
    cadastro bigint NULL,
    valor_agua numeric(15,2) NULL,
    valor_esgoto numeric(15,2) NULL,
    valor_servicos numeric(15,2) NULL,
    valor_multa_juros numeric(15,2) NULL,
    valor_credito numeric(15,2) NULL,
    valor_expediente numeric(15,2) NULL,
    observacao varchar(max) NULL,
    usuario int NULL,
    data_hora datetime NULL
)
GO

CREATE TABLE dbo.tb_calculo_agua_detalhe (
    exercicio int NULL,
    mes int NULL,
    categoria int NULL,
    cadastro bigint NULL,
    faixa_ini int NULL,
    faixa_fin int NULL,
    agua numeric(15,2) NULL,
    esgoto numeric(15,2) NULL,
    expediente numeric(15,2) NULL,
    utilizado int NULL,
    valor_agua numeric(15,2) NULL,
    valor_esgoto numeric(15,2) NULL,
    valor_expediente numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_calculo_iptu (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    exercicio int NULL,
    cadastro bigint NULL,
    inscricao varchar(50) NULL,
    tributo int NULL,
    base numeric(15,2) NULL,
    valor numeric(15,2) NULL,
    valor_venal numeric(15,2) NULL,
    usuario int NULL,
    data datetime NULL,
    valor_referencia numeric(15,2) NULL,
    valor_calculado numeric(15,2) NULL,
    cod_isencao int NULL,
    data_exclusao datetime NULL,
    financeiro varchar(255) NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_calculo_isstx (
    exercicio int NULL,
    cadastro bigint NULL,
    sistema int NULL,
    tributo int NULL,
    item varchar(30) NULL,
    base numeric(15,2) NULL,
    valor numeric(15,2) NULL,
    descricao_item varchar(255) NULL,
    usuario int NULL,
    data datetime NULL,
    data_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_cancelamento_divida (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data datetime NULL,
    hora varchar(10) NULL,
    usuario varchar(25) NULL,
    data_cancelamento datetime NULL,
    codigo_motivo int NULL,
    sistema int NULL,
    cadastro bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    coddivida int NULL,
    codsubdivida int NULL,
    valor_cancelado numeric(15,2) NULL,
    observacao varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_cartorio (
    codigo int NULL,
    descricao varchar(150) NULL,
    endereco varchar(200) NULL,
    numero varchar(10) NULL,
    bairro varchar(200) NULL,
    complemento varchar(200) NULL,
    cidade int NULL,
    uf int NULL,
    cep varchar(9) NULL,
    telefone varchar(50) NULL,
    contato varchar(100) NULL,
    cnpj varchar(14) NULL
)
GO

CREATE TABLE dbo.tb_certidao_intervalo_cad (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data_emissao datetime NULL,
    validade datetime NULL,
    contribuinte_req int NULL,
    finalidade varchar(255) NULL,
    protocolo varchar(50) NULL,
    sistema int NULL,
    cadastro_ini bigint NULL,
    cadastro_fin bigint NULL,
    certidao_ini bigint NULL,
    certidao_fin bigint NULL,
    exercicio int NULL,
    usuario int NULL,
    data_geracao datetime NULL
)
GO

CREATE TABLE dbo.tb_certidao_negativa (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    exercicio int NULL,
    nr_certidao bigint NULL,
    cod_contrib_requerente int NULL,
    finalidade varchar(200) NULL,
    dataemissao datetime NULL,
    validade datetime NULL,
    contribuinte int NULL,
    sistema int NULL,
    cadastro bigint NULL,
    endereco_imovel varchar(200) NULL,
    numero varchar(10) NULL,
    bairro varchar(100) NULL,
    cep varchar(10) NULL,
    cidade varchar(150) NULL,
    uf varchar(2) NULL,
    localizacao varchar(200) NULL,
    inscricao_municipal varchar(50) NULL,
    data_abertura varchar(10) NULL,
    dados_adicionais varchar(255) NULL,
    numero_protocolo varchar(50) NULL,
    valor_venal_predial numeric(15,2) NULL,
    valor_venal_territorial numeric(15,2) NULL,
    valor_venal_total numeric(15,2) NULL,
    emissao datetime NULL,
    codusuario int NULL,
    registro_cartorio varchar(50) NULL,
    quadra varchar(10) NULL,
    lote_escritura varchar(10) NULL,
    terreno numeric(15,2) NULL,
    edificacao numeric(15,2) NULL,
    testada_principal numeric(18,6) NULL,
    tipo varchar(1) NULL,
    compromissario varchar(150) NULL,
    observacao varchar(max) NULL,
    cnpj varchar(14) NULL,
    inscr_estadual varchar(30) NULL
)
GO

CREATE TABLE dbo.tb_certidao_pagamento (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ano int NULL,
    certidao int NULL,
    data_geracao datetime NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_certidao_pagamento_det (
    id_certidao int NULL,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    vencimento datetime NULL,
    pagamento datetime NULL,
    valor numeric(15,2) NULL,
    valor_pago numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_certidao_positiva (
    id_certidao bigint NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    vencimento datetime NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    valor_atualizado numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_certidao_valorvenal (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    exercicio int NULL,
    nr_certidao bigint NULL,
    contribuinte_requerente int NULL,
    sistema int NULL,
    contribuinte int NULL,
    cadastro bigint NULL,
    data_emissao datetime NULL,
    data_validade datetime NULL,
    protocolo varchar(50) NULL,
    endereco_imovel varchar(200) NULL,
    numero varchar(10) NULL,
    bairro varchar(100) NULL,
    cep varchar(10) NULL,
    cidade varchar(150) NULL,
    uf varchar(2) NULL,
    localizacao varchar(200) NULL,
    inscricao_municipal varchar(50) NULL,
    data_abertura varchar(10) NULL,
    dados_adicionais varchar(255) NULL,
    valor_venal_predial numeric(15,2) NULL,
    valor_venal_territorial numeric(15,2) NULL,
    valor_venal_total numeric(15,2) NULL,
    registro_cartorio varchar(50) NULL,
    quadra varchar(10) NULL,
    lote_escritura varchar(10) NULL,
    terreno numeric(15,2) NULL,
    edificacao numeric(15,2) NULL,
    testada_principal numeric(18,6) NULL,
    geracao datetime NULL,
    usuario int NULL,
    exercicio_base int NULL
)
GO

CREATE TABLE dbo.tb_cidades (
    cidadeid int NULL,
    cidnome varchar(255) NULL,
    estadoid int NULL
)
GO

CREATE TABLE dbo.tb_cnae_fiscal (
    codigo varchar(20) NULL,
    descricao varchar(150) NULL
)
GO

CREATE TABLE dbo.tb_cnae_fiscal_documentos (
    cnae varchar(255) NULL,
    codigo_tipodocumento int NULL
)
GO

CREATE TABLE dbo.tb_cobranca_agua (
    exercicio int NULL,
    codigo int NULL,
    descricao varchar(150) NULL,
    valor_agua numeric(15,2) NULL,
    valor_esgoto numeric(15,2) NULL,
    valor_expediente numeric(15,2) NULL,
    consumo_minimo int NULL,
    consumo_maximo int NULL
)
GO

CREATE TABLE dbo.tb_codigo_barras (
    cadastro varchar(255) NULL,
    codigobarras varchar(255) NULL,
    nparcela varchar(255) NULL,
    seqsistema int NULL,
    tipoparcela int NULL,
    urlpix varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_codigo_de_barras (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    vencimento datetime NULL,
    banco varchar(3) NULL,
    nossonumero bigint NULL,
    nossonumero_boleto varchar(20) NULL,
    dvnossonumero_boleto varchar(1) NULL,
    codigo_cedente varchar(30) NULL,
    linha_digitavel varchar(100) NULL,
    codigo_de_barras varchar(100) NULL,
    endereco_sacado varchar(255) NULL,
    cidade_uf_cep_sacado varchar(200) NULL,
    especie_docto varchar(10) NULL,
    instrucoes varchar(255) NULL,
    id_tipo_arrecadacao int NULL,
    id_usuario int NULL,
    descricao_debito varchar(255) NULL,
    debito_anterior varchar(100) NULL,
    codepix varchar(255) NULL,
    valor_original numeric(15,2) NULL,
    ordem_impressao float NULL
)
GO

CREATE TABLE dbo.tb_configuracao_web (
    nome varchar(100) NULL,
    host_name varchar(200) NULL,
    data_base varchar(200) NULL,
    porta varchar(4) NULL,
    usuario varchar(50) NULL,
    senha varchar(50) NULL,
    versao varchar(10) NULL,
    site varchar(200) NULL
)
GO

CREATE TABLE dbo.tb_configuracao_web_adm (
    nome varchar(100) NULL,
    host_name varchar(200) NULL,
    data_base varchar(200) NULL,
    porta varchar(4) NULL,
    usuario varchar(50) NULL,
    senha varchar(50) NULL,
    versao varchar(10) NULL,
    email_email varchar(50) NULL,
    senha_email varchar(30) NULL,
    porta_email varchar(4) NULL,
    smtp_email varchar(50) NULL,
    end_ftp_anexo varchar(200) NULL,
    usuario_ftp_anexo varchar(50) NULL,
    senha_ftp_anexo varchar(30) NULL
)
GO

CREATE TABLE dbo.tb_configuracoes_adn (
    arquivo_certificado varbinary(max) NULL,
    senha_certificado varchar(255) NULL,
    sincronizar_mei bit NULL,
    municipio_conveniado bit NULL,
    data_conveniado datetime NULL,
    situacao_convenio_homologacao varchar(255) NULL,
    situacao_convenio_producao varchar(255) NULL,
    sincronizar_adn bit NULL,
    usuario_criacao int NULL,
    datahora_criacao datetime NULL,
    emissor_nota varchar(255) NULL,
    datahora_alteracao datetime NULL,
    usuario_alteracao int NULL
)
GO

CREATE TABLE dbo.tb_consulta_debito (
    usuario int NULL,
    codigo_geracao int NULL,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    vencimento datetime NULL,
    valor numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    valor_corrigido numeric(15,2) NULL,
    endereco_localizacao varchar(255) NULL,
    atualizado_ate datetime NULL,
    valor_pago numeric(15,2) NULL,
    pagamento datetime NULL,
    parcelado varchar(10) NULL,
    situacao varchar(100) NULL,
    certidao varchar(20) NULL,
    compromissario varchar(50) NULL,
    desconto numeric(15,2) NULL,
    inscricao varchar(10) NULL,
    sequencia int NULL,
    valor_honorarios numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_contribuinte (
    codigo int NULL,
    nome varchar(150) NULL,
    cpf varchar(14) NULL,
    rg varchar(14) NULL,
    cnpj varchar(14) NULL,
    logradouro varchar(200) NULL,
    numero varchar(10) NULL,
    bairro varchar(200) NULL,
    complemento varchar(200) NULL,
    cidade int NULL,
    uf int NULL,
    cep varchar(9) NULL,
    tel_residencial varchar(14) NULL,
    tel_comercial varchar(14) NULL,
    celular varchar(14) NULL,
    estadocivil varchar(255) NULL,
    nacionalidade varchar(50) NULL,
    pessoa varchar(1) NULL,
    sexo varchar(255) NULL,
    email varchar(200) NULL,
    senha varchar(20) NULL,
    tipo_contribuinte varchar(30) NULL,
    cpfcnpj_invalido varchar(20) NULL,
    criado_em datetime NULL,
    datanascimento varchar(10) NULL,
    dt_exclusao datetime NULL,
    usuario int NULL,
    usuario_exclusao int NULL,
    viarapida_dataimportacao datetime NULL,
    viarapida_usuarioimportacao int NULL
)
GO

CREATE TABLE dbo.tb_contribuinte_agua (
    codigo int NULL,
    importar varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_contribuinte_log (
    data datetime NULL,
    usuario int NULL,
    contribuinte bigint NULL,
    cadastro bigint NULL,
    contribuinte_status varchar(255) NULL,
    cad_fiscal_status varchar(255) NULL,
    log_mensagem varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_controle_debito_credito (
    id_header_importa bigint NULL,
    seq_arquivo int NULL,
    credito_debito varchar(1) NULL,
    data_operacao datetime NULL,
    usuario int NULL,
    contribuinte bigint NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    nossonumero varchar(50) NULL,
    vencimento_original datetime NULL,
    pagamento datetime NULL,
    credito datetime NULL,
    valor_original numeric(15,2) NULL,
    valor_pago numeric(15,2) NULL,
    valor_diferenca numeric(15,2) NULL,
    vencimento datetime NULL,
    observacao varchar(max) NULL,
    ano_lancado int NULL,
    cddivida_lancado int NULL,
    cdsubdivida_lancado int NULL,
    id int NULL,
    mes_lancado int NULL,
    parcela_lancado int NULL
)
GO

CREATE TABLE dbo.tb_controle_formulario (
    id_usuario int NULL,
    data_inclusao datetime NULL,
    id_usuario_liberacao int NULL,
    nameform varchar(255) NULL,
    incluir int NULL,
    alterar int NULL,
    excluir int NULL,
    pesquisar int NULL
)
GO

CREATE TABLE dbo.tb_controle_impressao (
    nossonumero bigint NULL,
    valor_docto numeric(15,2) NULL,
    usuario int NULL,
    data_impressao datetime NULL,
    id_tipo_arrecadacao int NULL
)
GO

CREATE TABLE dbo.tb_corpotexto (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    tipo varchar(30) NULL,
    observacao varchar(max) NULL,
    texto varchar(max) NULL,
    usuario int NULL,
    inclusao datetime NULL,
    titulo_rel varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_dados_agua (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE dbo.tb_dam (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    contribuinte int NULL,
    vencimento_dam datetime NULL,
    valor_original numeric(15,2) NULL,
    valor_correcao numeric(15,2) NULL,
    valor_multa numeric(15,2) NULL,
    valor_juros numeric(15,2) NULL,
    valor_sugerido numeric(15,2) NULL,
    data_geracao datetime NULL,
    hora_geracao varchar(20) NULL,
    usuario int NULL,
    valor_desconto numeric(15,2) NULL,
    correcao_orig numeric(15,2) NULL,
    multa_orig numeric(15,2) NULL,
    juros_orig numeric(15,2) NULL,
    alterado_valor varchar(1) NULL,
    valor_honorarios numeric(15,2) NULL,
    banco varchar(3) NULL,
    cidade_uf_cep_sacado varchar(200) NULL,
    codepix varchar(255) NULL,
    codigo_cedente varchar(30) NULL,
    codigo_de_barras varchar(100) NULL,
    descricao_debito varchar(255) NULL,
    dvnossonumero_boleto varchar(1) NULL,
    endereco_sacado varchar(255) NULL,
    especie_docto varchar(10) NULL,
    id_tipo_arrecadacao int NULL,
    id_usuario int NULL,
    instrucoes varchar(255) NULL,
    linha_digitavel varchar(100) NULL,
    nossonumero bigint NULL,
    nossonumero_boleto varchar(20) NULL,
    seq_remessa_registro bigint NULL
)
GO

CREATE TABLE dbo.tb_dam_baixa (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data_credito datetime NULL,
    data_exclusao datetime NULL,
    data_pagamento varchar(255) NULL,
    id_dam int NULL,
    log_data_exclusao datetime NULL,
    usuario_exclusao int NULL,
    valor_pago numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_dam_detalhes (
    id bigint NULL,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    vencimento datetime NULL,
    valor_correcao numeric(15,2) NULL,
    valor_multa numeric(15,2) NULL,
    valor_juros numeric(15,2) NULL,
    valor_sugerido numeric(15,2) NULL,
    endereco_localizacao varchar(255) NULL,
    valor_desconto numeric(15,2) NULL,
    compromissario varchar(50) NULL,
    valor_honorarios numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_dam_tributos (
    nr_dam bigint NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    tributo int NULL,
    descricao varchar(60) NULL
)
GO

CREATE TABLE dbo.tb_debito_automatico (
    sistema int NULL,
    exercicio int NULL,
    mes int NULL,
    cadastro bigint NULL,
    registro varchar(1) NULL,
    agencia varchar(4) NULL,
    cliente_banco varchar(14) NULL,
    vencimento varchar(8) NULL,
    valor numeric(15,2) NULL,
    moeda varchar(2) NULL,
    uso_empresa varchar(60) NULL,
    cod_movimento int NULL,
    cod_banco varchar(3) NULL,
    usuario int NULL,
    data_geracao datetime NULL,
    sequencia int NULL
)
GO

CREATE TABLE dbo.tb_debitoautomatico_cadastro_b (
    usuario int NULL,
    data_importacao datetime NULL,
    codigo_banco varchar(3) NULL,
    codigo_convenio varchar(20) NULL,
    sistema int NULL,
    cadastro bigint NULL,
    codigo_movimento int NULL,
    agencia_debito varchar(4) NULL,
    conta varchar(14) NULL,
    data_opcao varchar(8) NULL,
    nome_arquivo varchar(150) NULL
)
GO

CREATE TABLE dbo.tb_debitoautomatico_header (
    codigo_convenio varchar(20) NULL,
    nome_empresa varchar(20) NULL,
    codigo_banco varchar(3) NULL,
    nome_banco varchar(20) NULL,
    sequencial int NULL,
    versao_layout varchar(2) NULL
)
GO

CREATE TABLE dbo.tb_debitoautomatico_header_retorno (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    codigo_convenio varchar(20) NULL,
    nome_empresa varchar(20) NULL,
    codigo_banco varchar(3) NULL,
    nome_banco varchar(20) NULL,
    sequencial int NULL,
    versao_layout varchar(2) NULL,
    data_geracao datetime NULL,
    nome_arquivo varchar(255) NULL,
    usuario int NULL,
    data_importacao datetime NULL
)
GO

CREATE TABLE dbo.tb_debitoautomatico_ocorrencias (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    nome_arquivo varchar(255) NULL,
    data_geracao datetime NULL,
    campo1 varchar(1) NULL,
    campo2 varchar(25) NULL,
    campo3 varchar(4) NULL,
    campo4 varchar(14) NULL,
    campo5 varchar(40) NULL,
    campo6 varchar(40) NULL,
    campo7 varchar(25) NULL,
    campo8 int NULL,
    usuario varchar(150) NULL,
    gerado varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_debitoautomatico_retorno (
    id_header_retorno bigint NULL,
    sequencia int NULL,
    codigo_registro varchar(1) NULL,
    cliente varchar(25) NULL,
    ag_debito varchar(4) NULL,
    cliente_banco varchar(14) NULL,
    dt_debito varchar(8) NULL,
    valor varchar(15) NULL,
    retorno varchar(max) NULL,
    uso_empresa varchar(60) NULL,
    movimento int NULL,
    valor_pago numeric(15,2) NULL,
    observacao varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_depara_codigo (
    tipo_validacao int NULL,
    exercicio int NULL,
    codigo_antigo int NULL,
    codigo_novo int NULL,
    usuario varchar(100) NULL,
    ativo int NULL
)
GO

CREATE TABLE dbo.tb_desmembramento_tributo (
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    valor_total numeric(15,2) NULL,
    valor_selecao numeric(15,2) NULL,
    valor_final numeric(15,2) NULL,
    data_geracao datetime NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_empresa (
    codigo int NULL,
    nome varchar(150) NULL,
    endereco varchar(200) NULL,
    numero varchar(15) NULL,
    complemento varchar(150) NULL,
    bairro varchar(150) NULL,
    uf int NULL,
    cidade int NULL,
    cep varchar(10) NULL,
    telefones varchar(50) NULL,
    cnpj varchar(14) NULL,
    inscricao varchar(50) NULL,
    exercicio_corrente int NULL,
    prefeito varchar(150) NULL,
    docto_prefeito varchar(50) NULL,
    vice_prefeito varchar(150) NULL,
    docto_vice varchar(50) NULL,
    resp_setor varchar(150) NULL,
    cargo_resp varchar(150) NULL,
    brasao varbinary(max) NULL,
    resp_juridico varchar(150) NULL,
    docto_juridico varchar(50) NULL,
    resp_juridico1 varchar(150) NULL,
    docto_juridico1 varchar(50) NULL,
    ibge varchar(7) NULL,
    praca_protesto varchar(20) NULL,
    codigo_bp varchar(3) NULL,
    ibge_comarca varchar(7) NULL,
    url_protesto varchar(250) NULL,
    usuario_protesto varchar(50) NULL,
    senha_protesto varchar(50) NULL
)
GO

CREATE TABLE dbo.tb_escritorio_fiscal (
    codigo int NULL,
    nome varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_estadoconservacao_iptu (
    codigo int NULL,
    descricao varchar(255) NULL,
    exercicio int NULL,
    valor numeric(15,4) NULL
)
GO

CREATE TABLE dbo.tb_estados (
    estadoid int NULL,
    estadosigla varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_estorno_receitas (
    cod_movimento int NULL,
    data_estorno datetime NULL,
    usuario int NULL,
    data datetime NULL,
    tipo varchar(10) NULL,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    valor_pago numeric(15,2) NULL,
    dt_pagamento datetime NULL
)
GO

CREATE TABLE dbo.tb_estorno_receitas_seq (
    id_estorno int NULL,
    data_estorno datetime NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    tributo int NULL,
    vencimento datetime NULL,
    pagamento datetime NULL,
    valor numeric(15,2) NULL,
    valor_pago numeric(15,2) NULL,
    valor_desconto numeric(15,2) NULL,
    valor_correcao numeric(15,2) NULL,
    valor_multa numeric(15,2) NULL,
    valor_juros numeric(15,2) NULL,
    valor_outros numeric(15,2) NULL,
    correcao_parcelamento numeric(15,2) NULL,
    multa_parcelamento numeric(15,2) NULL,
    juros_parcelamento numeric(15,2) NULL,
    data_cancelamento datetime NULL,
    codigo_isencao_cancelamento int NULL,
    valor_acrescimo numeric(15,2) NULL,
    cod_divida bigint NULL,
    tp_par bigint NULL,
    desconto_parcelamento numeric(15,2) NULL,
    honorario_parcelamento numeric(15,2) NULL,
    valor_honorarios numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_exclusao_divida (
    data datetime NULL,
    hora varchar(255) NULL,
    usuario varchar(255) NULL,
    data_inclusao datetime NULL,
    contribuinte bigint NULL,
    sistema bigint NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    observacao varchar(max) NULL,
    vencimento datetime NULL
)
GO

CREATE TABLE dbo.tb_exclusao_divida_seq (
    sistema bigint NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    vencimento datetime NULL,
    tributo varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_execucao (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data_geracao datetime NULL,
    usuario int NULL,
    sistema int NULL,
    exercicio_inicial varchar(4) NULL,
    exercicio_final varchar(4) NULL,
    executa_parcelamento varchar(20) NULL,
    divida varchar(20) NULL,
    valor_acima numeric(15,2) NULL,
    tipo_execucao varchar(20) NULL,
    compromissario bit NULL,
    cadastro_ini varchar(15) NULL,
    cadastro_fin varchar(15) NULL,
    cpfrgcnpj varchar(5) NULL,
    honorarios_porcent numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_execucao_alteracao_contribuinte (
    certidao_exercicio int NULL,
    certidao_numero bigint NULL,
    contribuinte_anterior bigint NULL,
    cpf_cnpj_anterior varchar(14) NULL,
    rg_inscrestadual_anterior varchar(20) NULL,
    endereco_anterior varchar(200) NULL,
    bairro_anterior varchar(150) NULL,
    complemento_anterior varchar(150) NULL,
    cidade_anterior varchar(150) NULL,
    estado_anterior varchar(2) NULL,
    cep_anterior varchar(15) NULL,
    alteracao datetime NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_execucao_baixa (
    exercicio int NULL,
    certidao bigint NULL,
    data_pagamento datetime NULL,
    data_credito datetime NULL,
    valor_pago numeric(15,2) NULL,
    log_data datetime NULL,
    usuario_baixa int NULL,
    observacoes varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_execucao_debitos (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    id_execucao bigint NULL,
    certidao_exercicio int NULL,
    certidao_numero bigint NULL,
    contribuinte bigint NULL,
    sistema int NULL,
    cadastro bigint NULL,
    valor_corrigido numeric(15,2) NULL,
    cpf_cnpj varchar(14) NULL,
    rg_inscrestadual varchar(20) NULL,
    endereco varchar(200) NULL,
    bairro varchar(150) NULL,
    complemento varchar(150) NULL,
    cidade int NULL,
    estado int NULL,
    cep varchar(15) NULL,
    setor varchar(10) NULL,
    quadra varchar(10) NULL,
    lote varchar(10) NULL,
    razao_social varchar(150) NULL,
    compromissario bigint NULL,
    end_correspondencia varchar(255) NULL,
    data_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_execucao_debitos_alt (
    data_atualizacao datetime NULL,
    usuario_atualizacao int NULL,
    ano_certidao int NULL,
    numero_certidao bigint NULL,
    id_execucao bigint NULL,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    valor_sugerido numeric(15,2) NULL,
    vencimento datetime NULL,
    data_geracao datetime NULL,
    data_inscricao datetime NULL,
    usuario_criador int NULL,
    status varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_execucao_debitos_det (
    data_geracao datetime NULL,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    vencimento datetime NULL,
    data_inscricao varchar(255) NULL,
    valor numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    valor_sugerido numeric(15,2) NULL,
    livro int NULL,
    folha int NULL,
    ano_certidao int NULL,
    numero_certidao bigint NULL,
    endereco varchar(255) NULL,
    bairro varchar(255) NULL,
    complemento varchar(255) NULL,
    cidade int NULL,
    estado int NULL,
    cep varchar(10) NULL,
    setor int NULL,
    quadra int NULL,
    lote int NULL,
    razao_social varchar(255) NULL,
    id_execucao bigint NULL,
    honorarios numeric(15,2) NULL,
    dt_atualizacao datetime NULL
)
GO

CREATE TABLE dbo.tb_execucao_exclusao (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    exercicio_certidao int NULL,
    certidao_inicial bigint NULL,
    certidao_final bigint NULL,
    motivo varchar(255) NULL,
    usuario int NULL,
    data_exclusao datetime NULL,
    contribuinte_inicial bigint NULL,
    contribuinte_final bigint NULL
)
GO

CREATE TABLE dbo.tb_execucao_movimento (
    data datetime NULL,
    cda_ano int NULL,
    cda_numero int NULL,
    data_pagamento datetime NULL,
    data_credito datetime NULL,
    valor_pago numeric(15,2) NULL,
    valor_cda_atual numeric(15,2) NULL,
    id_banco_baixa int NULL,
    observacoes varchar(max) NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_execucao_socios (
    id_execucao bigint NULL,
    certidao_exercicio int NULL,
    certidao_numero bigint NULL,
    sistema int NULL,
    cadastro bigint NULL,
    socio int NULL,
    observacao varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_execucao_tributos (
    id_execucao bigint NULL,
    ano_certidao int NULL,
    numero_certidao bigint NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    tributo int NULL,
    valor numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    honorarios numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_exportacao_arquivos (
    tipo_arquivo varchar(50) NULL,
    banco varchar(3) NULL,
    convenio varchar(50) NULL,
    sequencial int NULL,
    usuario int NULL,
    data_geracao datetime NULL,
    observacoes varchar(max) NULL,
    cadastroini varchar(30) NULL,
    cadastrofin varchar(30) NULL,
    opcao varchar(30) NULL,
    dtmovimento datetime NULL,
    data_estorno datetime NULL
)
GO

CREATE TABLE dbo.tb_extorno_baixa (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    valor_pago numeric(15,2) NULL,
    vencimento datetime NULL,
    pagamento datetime NULL,
    id_banco_baixa int NULL,
    id_usuario_baixa int NULL,
    tipo_baixa int NULL,
    dt_exclusao datetime NULL,
    id_usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_financeiro_altera_contri (
    data_alteracao datetime NULL,
    usuario int NULL,
    novo_contribuinte int NULL,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL
)
GO

CREATE TABLE dbo.tb_fiscal_alvara (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    exercicio int NULL,
    numero_alvara bigint NULL,
    cadastro bigint NULL,
    validade datetime NULL,
    observacoes varchar(max) NULL,
    datageracao datetime NULL,
    usuario int NULL,
    tipo int NULL,
    horario_func_ini varchar(50) NULL,
    horario_func_fin varchar(50) NULL,
    horasabini varchar(10) NULL,
    horasabfin varchar(10) NULL,
    horadomini varchar(10) NULL,
    horadomfin varchar(10) NULL,
    horaferini varchar(10) NULL,
    horaferfin varchar(10) NULL,
    data_exclusao datetime NULL
)
GO

CREATE TABLE dbo.tb_fiscal_atividades (
    atividade varchar(255) NULL,
    codigo int NULL
)
GO

CREATE TABLE dbo.tb_fiscal_atividades_det (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    codigo int NULL,
    codigo_atividade int NULL,
    descricao varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_fiscal_atividades_vlr (
    codigo_atividade int NULL,
    codigo_atividade_det int NULL,
    exercicio int NULL,
    valor numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_fiscal_documentos_alvara (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    exercicio int NULL,
    cadastro bigint NULL,
    codigo_tipodocumento int NULL,
    validade datetime NULL,
    observacao varchar(max) NULL,
    usuario int NULL,
    data_inclusao datetime NULL,
    pdf varchar(1) NULL,
    data_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_fiscal_responsavel_alvara (
    tipo varchar(30) NULL,
    responsavel varchar(150) NULL,
    cargo varchar(100) NULL,
    responsavel1 varchar(150) NULL,
    cargo1 varchar(100) NULL,
    responsavel2 varchar(150) NULL,
    cargo2 varchar(100) NULL,
    data_alteracao datetime NULL
)
GO

CREATE TABLE dbo.tb_fiscal_tipocadastro (
    codigo int NULL,
    descricao varchar(150) NULL,
    observacao varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_fiscal_tipodocumento (
    codigo int NULL,
    descricao varchar(150) NULL
)
GO

CREATE TABLE dbo.tb_fiscal_valor_area (
    exercicio int NULL,
    codigo int NULL,
    descricao varchar(255) NULL,
    medidaini numeric(15,2) NULL,
    medidafin numeric(15,2) NULL,
    unidade varchar(255) NULL,
    quantidade numeric(15,2) NULL,
    periodo varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_formularios (
    id varchar(255) NULL,
    nameform varchar(255) NULL,
    textform varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_grupo_menu (
    id_grupo int NULL,
    menu_name varchar(200) NULL,
    menu_path varchar(500) NULL,
    liberado varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_grupo_usuario (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    nome varchar(100) NULL,
    descricao varchar(250) NULL,
    ativo varchar(1) NULL
)
GO

CREATE TABLE dbo.tb_importa_baixa_detalhes (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    id_header bigint NULL,
    codigo_banco varchar(3) NULL,
    tipo_registro varchar(2) NULL,
    agencia_arrecadadora varchar(10) NULL,
    sequencia_registro int NULL,
    data_pagamento datetime NULL,
    data_credito datetime NULL,
    valor_recebido numeric(15,2) NULL,
    valor_tarifa numeric(15,2) NULL,
    retorno_barra varchar(255) NULL,
    vencimento_titulo datetime NULL,
    importado varchar(255) NULL,
    observacoes varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_importa_baixa_header (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    tipo_arquivo varchar(10) NULL,
    convenio varchar(30) NULL,
    codigo_banco varchar(3) NULL,
    nome_arquivo varchar(255) NULL,
    data_importacao datetime NULL,
    usuario int NULL,
    sobrescrever varchar(1) NULL
)
GO

CREATE TABLE dbo.tb_importa_naoimportado (
    id_header bigint NULL,
    id_detalhes bigint NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    valor_pago numeric(15,2) NULL,
    pagamento datetime NULL,
    valor_naoimportado numeric(15,2) NULL,
    observacao varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_importacao_leitura (
    ano_referencia int NULL,
    mes_referencia int NULL,
    leiturista int NULL,
    caminho varchar(255) NULL,
    usuario int NULL,
    importado datetime NULL,
    erro_importacao varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_impressao_agua (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    codigo_geracao int NULL,
    usuario int NULL,
    data_impressao datetime NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    tipo_conta varchar(50) NULL,
    sequencia_entrega bigint NULL,
    contas_atrasadas bigint NULL,
    servico varchar(155) NULL,
    parcelamento_descr varchar(155) NULL,
    parcelamento_valor numeric(15,2) NULL,
    descricao varchar(255) NULL,
    valor numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_inclusao_divida (
    data datetime NULL,
    hora varchar(10) NULL,
    usuario varchar(25) NULL,
    data_inclusao datetime NULL,
    contribuinte int NULL,
    sistema bigint NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    observacao varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_indice (
    exercicio bigint NULL,
    divida varchar(3) NULL,
    qtd_dias int NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    leicobranca varchar(250) NULL,
    multa_diaria varchar(3) NULL,
    usuario int NULL,
    limite_multa numeric(15,2) NULL,
    leicobranca_juros varchar(250) NULL,
    dt_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_iptu_indice (
    codigo int NULL,
    valor numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_iptu_os (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data_hora_abertura datetime NULL,
    usuario_abertura int NULL,
    codigo_servico int NULL,
    codigo_ocorrencia int NULL,
    cadastro_iptu bigint NULL,
    observacoes varchar(max) NULL,
    valor_servico numeric(15,2) NULL,
    qtd_parcela int NULL,
    prioridade varchar(255) NULL,
    previsao_conclusao datetime NULL,
    contribuinte_requerente bigint NULL,
    ano_inicio_cobranca int NULL,
    mes_inicio_cobranca int NULL,
    vencimento datetime NULL,
    parcela int NULL,
    quantidade int NULL,
    valor_total numeric(15,2) NULL,
    horimetro_inicial varchar(255) NULL,
    horimetro_final varchar(255) NULL,
    guia_lancada varchar(255) NULL,
    sistema int NULL,
    concluido datetime NULL,
    conclusao varchar(255) NULL,
    data_liberacao datetime NULL,
    dtexclusao datetime NULL,
    usuario_conclusao int NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_iptu_os_parcelas (
    dtexclusao datetime NULL,
    id_os int NULL
)
GO

CREATE TABLE dbo.tb_iptu_secao (
    codigo int NULL,
    exercicio int NULL,
    logradouro int NULL,
    face varchar(50) NULL,
    secao varchar(10) NULL,
    valor_territorial varchar(255) NULL,
    valor_predial varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_itbi (
    tipo_itbi int NULL,
    cadastro bigint NULL,
    natureza_transacao int NULL,
    logradouro varchar(200) NULL,
    numero varchar(10) NULL,
    complemento varchar(200) NULL,
    cidade varchar(150) NULL,
    uf varchar(2) NULL,
    cep varchar(9) NULL,
    contribuinte_vendedor int NULL,
    valor_transacao numeric(15,2) NULL,
    valor_financiado numeric(15,2) NULL,
    valor_proporcional numeric(15,2) NULL,
    valor_recolher numeric(15,2) NULL,
    tipo_financiamento int NULL,
    data_transacao datetime NULL,
    tipo_instrumento int NULL,
    totalidade_imovel int NULL,
    intermediacao int NULL,
    codigo_cartorio int NULL,
    matricula varchar(20) NULL,
    alqueires numeric(15,2) NULL,
    hectares numeric(15,2) NULL,
    valor_venal numeric(15,2) NULL,
    valor_venal_instrumento numeric(15,2) NULL,
    incra varchar(50) NULL,
    contribuinte_comprador bigint NULL,
    vendedor int NULL,
    dados_imovel varchar(255) NULL,
    valor_corretagem numeric(15,2) NULL,
    bairro_imovel varchar(150) NULL,
    data datetime NULL,
    usuario int NULL,
    aliquota_instrumento numeric(18,6) NULL,
    aliquota_finan numeric(18,6) NULL,
    aliquota_naofinan numeric(18,6) NULL,
    data_exclusao datetime NULL,
    lote_imovel varchar(255) NULL,
    numero_guia bigint NULL,
    quadra_imovel varchar(255) NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_itbi_alteracoes (
    numero_guia bigint NULL,
    matricula varchar(255) NULL,
    dados_imovel varchar(255) NULL,
    usuario int NULL,
    data_alteracao datetime NULL
)
GO

CREATE TABLE dbo.tb_itens_fiscal (
    descricao varchar(255) NULL,
    exercicio int NULL,
    item varchar(30) NULL,
    sistema int NULL,
    tipo_cobranca int NULL,
    tributo int NULL,
    valor numeric(15,2) NULL,
    valor_piso numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_itens_iptu (
    calculo_valor_referencia varchar(255) NULL,
    exercicio int NULL,
    item varchar(255) NULL,
    percent_ufm numeric(18,6) NULL,
    ponto_iptu varchar(255) NULL,
    quant_ufm numeric(15,2) NULL,
    tabela_calculo varchar(255) NULL,
    tipo int NULL,
    tributo int NULL,
    ufm varchar(1) NULL,
    valor numeric(15,4) NULL,
    valor_predial numeric(15,4) NULL,
    operador_calculo varchar(1) NULL
)
GO

CREATE TABLE dbo.tb_itens_iptu_alteracoes (
    exercicio int NULL,
    tributo int NULL,
    tipo int NULL,
    item varchar(255) NULL,
    valor numeric(15,4) NULL,
    operador_calculo varchar(1) NULL,
    tabela_calculo varchar(255) NULL,
    valor_predial numeric(15,4) NULL,
    ponto_iptu varchar(255) NULL,
    ufm varchar(1) NULL,
    calculo_valor_referencia varchar(255) NULL,
    quant_ufm numeric(15,2) NULL,
    percent_ufm numeric(18,6) NULL,
    usuario int NULL,
    data_alteracao datetime NULL
)
GO

CREATE TABLE dbo.tb_itens_prestador (
    cpfcnpj varchar(14) NULL,
    item varchar(255) NULL,
    id_fiscal_atividades_det int NULL,
    data_inclusao datetime NULL,
    usuario int NULL,
    aliquota numeric(18,6) NULL
)
GO

CREATE TABLE dbo.tb_leiturista_agua (
    codigo int NULL,
    nome varchar(150) NULL,
    cpf varchar(14) NULL,
    rg varchar(14) NULL,
    cnpj varchar(14) NULL,
    logradouro varchar(200) NULL,
    numero varchar(10) NULL,
    bairro varchar(200) NULL,
    complemento varchar(200) NULL,
    cidade int NULL,
    uf int NULL,
    cep varchar(9) NULL,
    tel_residencial varchar(14) NULL,
    tel_comercial varchar(14) NULL,
    celular varchar(14) NULL,
    nacionalidade varchar(50) NULL,
    email varchar(200) NULL
)
GO

CREATE TABLE dbo.tb_lembrete (
    lembrete varchar(200) NULL,
    prioridade varchar(20) NULL,
    link varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_livro_divida (
    exercicio int NULL,
    livro int NULL,
    folha int NULL,
    contribuinte bigint NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    vencimento datetime NULL,
    valor numeric(15,2) NULL,
    data_inscricao_divida datetime NULL,
    dt_geracao datetime NULL,
    usuario int NULL,
    observacao varchar(max) NULL,
    descricao varchar(255) NULL,
    dt_exclusao datetime NULL
)
GO

CREATE TABLE dbo.tb_log_operacoes (
    codigo_geracao int NULL,
    user_geracao int NULL,
    usuario_operacao int NULL,
    tipo_operacao varchar(50) NULL,
    data_hora_operacao datetime NULL,
    identificacao varchar(50) NULL
)
GO

CREATE TABLE dbo.tb_log_sinter_imovel (
    cadastro int NULL,
    exercicio int NULL,
    inscricaoimobiliaria varchar(255) NULL,
    dataenvio datetime NULL,
    sucesso bit NULL,
    cib varchar(255) NULL,
    situacaocib varchar(255) NULL,
    idsinter varchar(255) NULL,
    mensagem varchar(max) NULL,
    camposinvalidos varchar(max) NULL,
    payloadjson varchar(max) NULL,
    retornojson varchar(max) NULL,
    tipolog varchar(255) NULL,
    validado bit NULL,
    id_log int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE dbo.tb_logradouro (
    codigo int NULL,
    tipo varchar(50) NULL,
    nome varchar(150) NULL,
    bairro varchar(150) NULL,
    cep varchar(9) NULL,
    dt_exclusao datetime NULL,
    usuario int NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_logradouro_bairro (
    codigo_logradouro int NULL,
    bairro varchar(150) NULL,
    cep varchar(9) NULL,
    codigo int NULL
)
GO

CREATE TABLE dbo.tb_logradouro_manutencao (
    logradouro_anterior int NULL,
    logradouro_atual int NULL,
    excluir_logradouro varchar(255) NULL,
    usuario int NULL,
    data_hora datetime NULL
)
GO

CREATE TABLE dbo.tb_mensagens (
    codigo int NULL,
    descricao varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_motivo_cancelamento (
    codigo int NULL,
    descricao varchar(150) NULL,
    observacao varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_movimento (
    data_abertura datetime NULL,
    data_extorno datetime NULL,
    data_fechamento datetime NULL,
    motivo varchar(255) NULL,
    movimento int NULL,
    usuario_extorno int NULL,
    usuario_fechamento int NULL
)
GO

CREATE TABLE dbo.tb_natureza_itbi (
    codigo int NULL,
    descricao varchar(150) NULL,
    observacao varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_nossonumero (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    vencimento datetime NULL,
    nossonumero bigint NULL,
    usuario int NULL,
    data_geracao datetime NULL,
    seq_remessa_registro bigint NULL
)
GO

CREATE TABLE dbo.tb_nossonumero_controle (
    data datetime NULL
)
GO

CREATE TABLE dbo.tb_nossonumero_depara (
    banco int NULL,
    exercicio int NULL,
    nossonumero_bw bigint NULL,
    nossonumero_formatado bigint NULL,
    valor_guia numeric(15,2) NULL,
    vencimento datetime NULL
)
GO

CREATE TABLE dbo.tb_notaeletronica_bloqueados (
    cpfcnpj varchar(20) NULL,
    data_inclusao datetime NULL,
    usuario int NULL,
    motivo varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_notaeletronica_boletos (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data_geracao datetime NULL,
    id_usuario int NULL,
    cpfcnpj varchar(14) NULL,
    id_tipo_arrecadacao int NULL,
    vencimento_guia datetime NULL,
    valor numeric(15,2) NULL,
    periodo_ini datetime NULL,
    periodo_fim datetime NULL,
    nossonumero bigint NULL,
    parcela int NULL,
    tipo varchar(30) NULL,
    nrnota varchar(11) NULL,
    data_extorno datetime NULL,
    id_usuario_extorno int NULL,
    motivo_extorno varchar(255) NULL,
    wid_solicitacao bigint NULL
)
GO

CREATE TABLE dbo.tb_notaeletronica_escrituracao (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    tipo varchar(10) NULL,
    contribuinte int NULL,
    data_emissao datetime NULL,
    numero_nota varchar(15) NULL,
    serie_nf varchar(10) NULL,
    valor_total_nota numeric(15,2) NULL,
    valor_total_iss numeric(15,2) NULL,
    correcao_iss numeric(15,2) NULL,
    multa_iss numeric(15,2) NULL,
    juros_iss numeric(15,2) NULL,
    data_recolhimento datetime NULL,
    valor_recolher numeric(15,2) NULL,
    observacoes varchar(max) NULL,
    usuario int NULL,
    data_geracao datetime NULL,
    cpfcnpj1 varchar(14) NULL,
    nome varchar(255) NULL,
    vencimento datetime NULL,
    cpfcnpj float NULL,
    data_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_notaeletronica_escrituracao_alteracoes (
    data_alteracao datetime NULL,
    usuario int NULL,
    id_escrituracao int NULL,
    data_recolhimento datetime NULL,
    tributo int NULL,
    valor_ant numeric(15,2) NULL,
    correcao_ant numeric(15,2) NULL,
    multa_ant numeric(15,2) NULL,
    juros_ant numeric(15,2) NULL,
    valor_atualizado_ant numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_notaeletronica_escrituracao_trib (
    id_escrituracao int NULL,
    tributo int NULL,
    valor_base numeric(15,2) NULL,
    aliquota numeric(18,6) NULL,
    valor numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    valor_atualizado numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_notaeletronica_notas_faturadas (
    tipo varchar(30) NULL,
    data_inicial datetime NULL,
    data_final datetime NULL,
    cpfcnpj varchar(14) NULL,
    nota bigint NULL,
    numero_controle bigint NULL,
    nosso_numero bigint NULL,
    data_geracao datetime NULL
)
GO

CREATE TABLE dbo.tb_notaeletronica_numero_nota (
    cpfcnpj varchar(14) NULL,
    nota_incluida bigint NULL,
    usuario int NULL,
    data_inclusao datetime NULL
)
GO

CREATE TABLE dbo.tb_notaeletronica_senha_prestador (
    cpfcnpj varchar(14) NULL,
    senha varchar(30) NULL,
    data_inclusao datetime NULL,
    idusuario int NULL,
    data_alteracao datetime NULL
)
GO

CREATE TABLE dbo.tb_notificacao (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data_geracao datetime NULL,
    usuario int NULL,
    sistema int NULL,
    exercicio_inicial varchar(4) NULL,
    exercicio_final varchar(4) NULL,
    executa_parcelamento varchar(20) NULL,
    divida varchar(20) NULL,
    valor_acima numeric(15,2) NULL,
    tipo_notificacao varchar(20) NULL,
    vencimento datetime NULL,
    data_estorno datetime NULL,
    geracao_guia varchar(255) NULL,
    tipo_arrecadacao int NULL
)
GO

CREATE TABLE dbo.tb_notificacao_aviso (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data_geracao datetime NULL,
    usuario int NULL,
    sistema int NULL,
    cadastroini varchar(50) NULL,
    cadastrofin varchar(50) NULL,
    codigo_texto int NULL,
    data_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_notificacao_aviso_det (
    id_notificacao_aviso bigint NULL,
    sistema int NULL,
    cadastro bigint NULL,
    contribuinte bigint NULL,
    exercicio bigint NULL,
    numero bigint NULL,
    compromissario varchar(100) NULL,
    data_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_notificacao_debitos (
    id_notificacao bigint NULL,
    notificacao_exercicio int NULL,
    notificacao_numero bigint NULL,
    contribuinte int NULL,
    sistema int NULL,
    cadastro bigint NULL,
    valor_corrigido numeric(15,2) NULL,
    cpf_cnpj varchar(14) NULL,
    rg_inscrestadual varchar(20) NULL,
    endereco varchar(200) NULL,
    bairro varchar(150) NULL,
    complemento varchar(150) NULL,
    cidade int NULL,
    estado int NULL,
    cep varchar(15) NULL,
    setor varchar(10) NULL,
    quadra varchar(10) NULL,
    lote varchar(10) NULL,
    razao_social varchar(150) NULL,
    endereco_entrega varchar(200) NULL,
    bairro_entrega varchar(150) NULL,
    complemento_entrega varchar(150) NULL,
    cidade_entrega int NULL,
    estado_entrega int NULL,
    cep_entrega varchar(15) NULL,
    compromissario varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_notificacao_debitos_det (
    data_geracao datetime NULL,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema int NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    vencimento datetime NULL,
    data_inscricao varchar(255) NULL,
    valor numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    valor_sugerido numeric(15,2) NULL,
    livro int NULL,
    folha int NULL,
    ano_notificacao int NULL,
    numero_notificacao bigint NULL,
    id_notificacao int NULL
)
GO

CREATE TABLE dbo.tb_notificacao_tributos (
    id_notificacao bigint NULL,
    ano_notificacao int NULL,
    numero_notificacao bigint NULL,
    contribuinte bigint NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    tributo int NULL,
    valor numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_observacoes (
    sistema int NULL,
    cadastro bigint NULL,
    observacoes varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_param_debitocredito (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    sistema int NULL,
    vencimento_inicial datetime NULL,
    vencimento_final datetime NULL,
    debito varchar(255) NULL,
    credito varchar(255) NULL,
    observacoes varchar(max) NULL,
    usuario_cadastro int NULL,
    data_cadastro datetime NULL,
    data_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_parametros (
    agua_contrib_usuario varchar(255) NULL,
    alvara_sistema int NULL,
    alvara_tributo int NULL,
    cadlig_herdar_debito numeric(15,2) NULL,
    calc_mobil_propor varchar(255) NULL,
    calculo_agua varchar(255) NULL,
    classitemfiscal varchar(255) NULL,
    codbar_inativo varchar(255) NULL,
    daf_origem varchar(255) NULL,
    desconto_parcela_unica varchar(255) NULL,
    exercicio int NULL,
    honorarios_dam varchar(255) NULL,
    honorarios_parc varchar(255) NULL,
    id_tipo_arr_agua int NULL,
    minimo_agua int NULL,
    param_parc_dam varchar(255) NULL,
    parcelamento_fatura_agua varchar(255) NULL,
    processo_automatico varchar(255) NULL,
    valor_honorarios_porc numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_parametros_sinter (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    urlApi varchar(255) NULL,
    tokenEndpoint varchar(max) NULL,
    clientId varchar(255) NULL,
    clientSecret varchar(255) NULL,
    data datetime NULL,
    data_exclusao datetime NULL
)
GO

CREATE TABLE dbo.tb_parcelamento (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data datetime NULL,
    hora varchar(10) NULL,
    data_parcelamento datetime NULL,
    vencimento datetime NULL,
    qtd_parcela int NULL,
    contribuinte int NULL,
    sistema bigint NULL,
    cadastro bigint NULL,
    valor numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    valor_corrigido numeric(15,2) NULL,
    cddivida_parc int NULL,
    cdsubdivida_parc int NULL,
    usuario int NULL,
    desconto numeric(15,2) NULL,
    valor_desconto numeric(15,2) NULL,
    correcao_original numeric(15,2) NULL,
    multa_original numeric(15,2) NULL,
    juros_original numeric(15,2) NULL,
    honorario numeric(15,2) NULL,
    lei varchar(255) NULL,
    data_exclusao datetime NULL,
    estorno varchar(255) NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_parcelamento_det (
    id bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    vencimento datetime NULL,
    valor numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    valor_corrigido numeric(15,2) NULL,
    honorario numeric(15,2) NULL,
    desconto numeric(15,2) NULL,
    cadastro bigint NULL,
    sistema int NULL
)
GO

CREATE TABLE dbo.tb_parcelamento_parametros (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    exercicio int NULL,
    lei varchar(150) NULL,
    data_limite datetime NULL,
    max_parcela int NULL,
    desc_correcao numeric(15,2) NULL,
    desc_multa numeric(15,2) NULL,
    desc_juros numeric(15,2) NULL,
    usuario int NULL,
    data_inclusao datetime NULL,
    corrente varchar(1) NULL,
    parcelamento varchar(1) NULL,
    valor_limite numeric(15,2) NULL,
    juros_moratorio numeric(15,2) NULL,
    sistema int NULL,
    parc_moratorio int NULL,
    anula_desc_parcela_atraso int NULL,
    pessoa varchar(1) NULL,
    parcela_final int NULL,
    data_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_pix_controle (
    contribuinte bigint NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    vencimento datetime NULL,
    valor numeric(15,2) NULL,
    nossonumero bigint NULL,
    banco varchar(3) NULL,
    data_geracao datetime NULL,
    usuario int NULL,
    codepix varchar(255) NULL,
    codigodebarras varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_planodecontas (
    exercicio int NULL,
    codigo varchar(20) NULL,
    descricao varchar(200) NULL,
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE dbo.tb_planolocal (
    exercicio int NULL,
    id_planodecontas int NULL,
    ficha int NULL,
    descricao varchar(200) NULL,
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE dbo.tb_pontos_iptu (
    calculo varchar(255) NULL,
    codigo int NULL,
    descricao varchar(255) NULL,
    tipo varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_processo (
    ano_certidao int NULL,
    n_certidao bigint NULL,
    ano_processo int NULL,
    n_processo varchar(255) NULL,
    data_distribuicao datetime NULL,
    comarca varchar(255) NULL,
    vara varchar(255) NULL,
    honorarios numeric(15,2) NULL,
    percentual_honorarios numeric(18,6) NULL,
    observacao varchar(max) NULL,
    data_geracao datetime NULL,
    usuario int NULL,
    processo_adm varchar(30) NULL,
    data_extorno datetime NULL,
    najuizamento bigint NULL,
    usuario_extorno int NULL
)
GO

CREATE TABLE dbo.tb_processo_custas (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    najuizamento bigint NULL,
    data_custas datetime NULL,
    percentual_cobranca numeric(18,6) NULL,
    valor_fixo numeric(15,2) NULL,
    descricao varchar(255) NULL,
    data_inclusao datetime NULL,
    usuario_inclusao int NULL,
    data_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_processo_parcelas (
    najuizamento bigint NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor_parcela numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    situacao int NULL,
    data_situacao datetime NULL
)
GO

CREATE TABLE dbo.tb_protesto_cancelamento_desis (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    codigo_bp int NULL,
    data_remessa datetime NULL,
    nome_arq_webservice varchar(255) NULL,
    nome_arquivo varchar(255) NULL,
    tipo varchar(1) NULL,
    transmitido_data datetime NULL,
    transmitido_usuario int NULL,
    transmitido_webservice varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_protesto_cancelamento_hdb (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    h01 varchar(255) NULL,
    h02 varchar(255) NULL,
    h03 varchar(255) NULL,
    h04 varchar(255) NULL,
    h05 varchar(255) NULL,
    h06 varchar(255) NULL,
    h07 varchar(255) NULL,
    h08 varchar(255) NULL,
    id_cancelamento int NULL
)
GO

CREATE TABLE dbo.tb_protesto_cancelamento_hdc (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    h01 varchar(255) NULL,
    h02 int NULL,
    h03 varchar(255) NULL,
    h04 varchar(255) NULL,
    h05 varchar(255) NULL,
    h06 varchar(255) NULL,
    id_cancelamento int NULL,
    tipo int NULL
)
GO

CREATE TABLE dbo.tb_protesto_cancelamento_tlb (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    id_cancelamento int NULL,
    t01 varchar(255) NULL,
    t02 varchar(255) NULL,
    t03 varchar(255) NULL,
    t04 varchar(255) NULL,
    t05 varchar(255) NULL,
    t06 varchar(255) NULL,
    t07 varchar(255) NULL,
    t08 varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_protesto_cancelamento_tlc (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    id_cancelamento int NULL,
    t01 varchar(255) NULL,
    t02 varchar(255) NULL,
    t03 varchar(255) NULL,
    t04 varchar(255) NULL,
    t05 varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_protesto_cancelamento_tr (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cartorio varchar(255) NULL,
    id_cancelamento int NULL,
    t01 varchar(255) NULL,
    t02 varchar(255) NULL,
    t03 varchar(255) NULL,
    t04 int NULL,
    t05 varchar(255) NULL,
    t06 varchar(255) NULL,
    t07 varchar(255) NULL,
    t08 varchar(255) NULL,
    t09 varchar(255) NULL,
    t10 varchar(255) NULL,
    t11 varchar(255) NULL,
    t12 varchar(255) NULL,
    tipo int NULL
)
GO

CREATE TABLE dbo.tb_protesto_confirmacao_remessa (
    nome_arquivo varchar(20) NULL,
    numero_titulo varchar(50) NULL,
    numero_cartorio varchar(10) NULL,
    numero_protocolo varchar(10) NULL,
    data_protocolo datetime NULL,
    apresentante varchar(3) NULL,
    nosso_numero varchar(50) NULL,
    valor numeric(15,2) NULL,
    saldo numeric(15,2) NULL,
    tipo_ocorrencia varchar(30) NULL,
    complemento_irregularidade varchar(30) NULL,
    data_movimento datetime NULL,
    data_importacao datetime NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_protesto_controle (
    codigo_bp int NULL,
    data_geracao datetime NULL,
    data_remessa datetime NULL,
    data_transmissao datetime NULL,
    ibge varchar(255) NULL,
    id int NULL,
    nome_arq_webservice varchar(255) NULL,
    nome_arquivo varchar(255) NULL,
    nome_praca varchar(255) NULL,
    sequencia_remessa_web int NULL,
    tipo_envio varchar(255) NULL,
    transmitido_webservice varchar(255) NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_protesto_detalhe (
    cadastro int NULL,
    certidao int NULL,
    contribuinte varchar(255) NULL,
    exercicio int NULL,
    id int NULL,
    id_protesto int NULL,
    sistema int NULL,
    status varchar(255) NULL,
    valor numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_protesto_header (
    id_protesto int NULL
)
GO

CREATE TABLE dbo.tb_protesto_log (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data datetime NULL,
    id_protesto_controle float NULL,
    nome_arquivo varchar(255) NULL,
    tipo_procedimento varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_protesto_log_detalhes (
    certidao int NULL,
    codigo_cartorio int NULL,
    data_protocolo datetime NULL,
    data_status datetime NULL,
    exercicio int NULL,
    id_log int NULL,
    id_protesto_detalhe int NULL,
    numero_protocolo varchar(10) NULL,
    status varchar(255) NULL,
    valor_titulo numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_protesto_status (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    descricao varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_protesto_trailler (
    id_protesto int NULL
)
GO

CREATE TABLE dbo.tb_protesto_transacao (
    id_protesto int NULL,
    linha int NULL
)
GO

CREATE TABLE dbo.tb_quadra_iptu (
    codigo_logradouro int NULL,
    exercicio int NULL,
    logradouro varchar(255) NULL,
    quadra varchar(255) NULL,
    valor numeric(15,2) NULL,
    descricao varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_receitas_diretas (
    data_emissao datetime NULL,
    contribuinte int NULL,
    valor_total numeric(15,2) NULL,
    descricao varchar(255) NULL,
    id_banco int NULL,
    data datetime NULL,
    usuario int NULL,
    data_exclusao datetime NULL,
    numero_guia int NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_receitas_diretas_tributos (
    numero_guia bigint NULL,
    tributo int NULL,
    quantidade int NULL,
    valor numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_receitas_diversas (
    data_emissao datetime NULL,
    contribuinte int NULL,
    valor_total numeric(15,2) NULL,
    descricao varchar(255) NULL,
    data datetime NULL,
    usuario int NULL,
    data_exclusao datetime NULL,
    data_vencimento datetime NULL,
    quantidade_parcela int NULL,
    imovel bigint NULL,
    numero_guia bigint NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_receitas_diversas_tributos (
    numero_guia bigint NULL,
    tributo int NULL,
    quantidade int NULL,
    valor numeric(15,2) NULL,
    valor_base numeric(15,2) NULL,
    aliquota numeric(18,6) NULL
)
GO

CREATE TABLE dbo.tb_referencia (
    exercicio int NULL,
    mes int NULL,
    referencia numeric(15,2) NULL,
    observacao varchar(max) NULL,
    inclusao datetime NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_rel_resumo (
    usuario int NULL,
    codigo_geracao int NULL,
    exercicio int NULL,
    sistema int NULL,
    plano int NULL,
    valor numeric(15,2) NULL,
    id_banco int NULL,
    pagamento datetime NULL,
    tipo varchar(10) NULL
)
GO

CREATE TABLE dbo.tb_requerimento (
    tipo varchar(30) NULL,
    requerente bigint NULL,
    cadastro bigint NULL,
    protocolo varchar(50) NULL,
    data datetime NULL,
    usuario int NULL,
    exercicio int NULL
)
GO

CREATE TABLE dbo.tb_resumo_exportacao (
    id_movimento int NULL,
    data_credito datetime NULL,
    usuario int NULL,
    data_geracao datetime NULL,
    data_estorno datetime NULL,
    data_import_contabil datetime NULL,
    usuario_estorno int NULL
)
GO

CREATE TABLE dbo.tb_resumo_exportacao_det (
    id_resumo_exportacao int NULL,
    ficha int NULL,
    valor numeric(15,2) NULL,
    id_banco int NULL,
    banco varchar(30) NULL
)
GO

CREATE TABLE dbo.tb_retorno_remessa (
    data_importacao datetime NULL,
    usuario_importacao int NULL,
    banco varchar(255) NULL,
    sequencial_remessa int NULL,
    convenio varchar(255) NULL,
    nossonumero varchar(255) NULL,
    tarifa_custas numeric(15,2) NULL,
    nossonumero_bw varchar(255) NULL,
    valor_titulo numeric(15,2) NULL,
    vencimento datetime NULL,
    ocorrencia varchar(255) NULL,
    url_qrcode varchar(max) NULL,
    txid_qrcode varchar(max) NULL,
    nome_arquivo varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_setor_agua (
    codigo int NULL,
    descricao varchar(150) NULL,
    observacao varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_setor_iptu (
    codigo int NULL,
    descricao varchar(255) NULL,
    exercicio int NULL,
    valor_predial numeric(15,4) NULL,
    valor_territorial numeric(15,4) NULL
)
GO

CREATE TABLE dbo.tb_simplesnacional_daf (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    data_importacao datetime NULL,
    usuario int NULL,
    arquivo varchar(255) NULL,
    data_geracao_arquivo datetime NULL,
    data_credito datetime NULL,
    validado varchar(255) NULL,
    valor_total_recebido numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_simplesnacional_daf_det (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    id_daf bigint NULL,
    data_arrecadacao datetime NULL,
    vencimento datetime NULL,
    cnpj_contribuinte varchar(20) NULL,
    ano_competencia int NULL,
    mes_competencia int NULL,
    valor_principal numeric(15,2) NULL,
    valor_multa numeric(15,2) NULL,
    valor_juros numeric(15,2) NULL,
    valor_autenticado numeric(15,2) NULL,
    numero_autentic varchar(255) NULL,
    banco_arrecada varchar(255) NULL,
    agencia_arrecada varchar(255) NULL,
    guia_serpro varchar(255) NULL,
    importado varchar(255) NULL,
    cpf varchar(20) NULL
)
GO

CREATE TABLE dbo.tb_sistemas (
    codigo int NULL,
    descricao varchar(150) NULL,
    tipo_arrecadacao int NULL
)
GO

CREATE TABLE dbo.tb_socios (
    sistema int NULL,
    cadastro bigint NULL,
    contribuinte int NULL,
    exercicio int NULL
)
GO

CREATE TABLE dbo.tb_subpontos_iptu (
    codigo_ponto int NULL,
    codigo_subponto int NULL,
    descricao varchar(255) NULL,
    peso numeric(18,6) NULL,
    tipo_construcao int NULL
)
GO

CREATE TABLE dbo.tb_tipo_arrecadacao (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    codigo int NULL,
    banco int NULL,
    tipo varchar(50) NULL,
    convenio_cedente varchar(150) NULL,
    carteira varchar(50) NULL,
    agencia varchar(10) NULL,
    conta varchar(30) NULL,
    logotipo varbinary(max) NULL,
    codigo_banco varchar(5) NULL,
    local_pagamento varchar(150) NULL,
    carteira_rel varchar(10) NULL,
    especiedoc varchar(5) NULL,
    inativo varchar(1) NULL,
    recebe_aposvencto varchar(1) NULL,
    segmento varchar(10) NULL,
    ver_layout_arq varchar(3) NULL,
    ver_layout_lot varchar(3) NULL,
    conveniopix varchar(255) NULL,
    chavealeatoria varchar(255) NULL,
    clientid varchar(255) NULL,
    clientsecret varchar(255) NULL,
    tokenendpoint varchar(max) NULL,
    urlapi varchar(255) NULL,
    appkey varchar(255) NULL,
    codigoacesso varchar(150) NULL,
    registrowebservice varchar(1) NULL,
    codbar_inativo varchar(3) NULL,
    nome varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_tipoconstrucao_iptu (
    codigo int NULL,
    descricao varchar(255) NULL,
    exercicio int NULL,
    ponto int NULL,
    valor_predial numeric(15,4) NULL,
    descricao_ponto varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_tipoimovel_iptu (
    codigo int NULL,
    descricao varchar(255) NULL,
    observacao varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_tipoisencao (
    codigo int NULL,
    descricao varchar(150) NULL,
    observacao varchar(max) NULL,
    codigo_sistema int NULL
)
GO

CREATE TABLE dbo.tb_tmp_agua_consumo (
    id_geracao bigint NULL,
    cadastro bigint NULL,
    exercicio int NULL,
    mes int NULL,
    var1 varchar(15) NULL,
    consumo1 int NULL,
    var2 varchar(15) NULL,
    consumo2 int NULL,
    var3 varchar(15) NULL,
    consumo3 int NULL,
    var4 varchar(15) NULL,
    consumo4 int NULL,
    var5 varchar(15) NULL,
    consumo5 int NULL,
    var6 varchar(15) NULL,
    consumo6 int NULL,
    var7 varchar(15) NULL,
    consumo7 int NULL,
    var8 varchar(15) NULL,
    consumo8 int NULL,
    var9 varchar(15) NULL,
    consumo9 int NULL,
    var10 varchar(15) NULL,
    consumo10 int NULL,
    var11 varchar(15) NULL,
    consumo11 int NULL,
    var12 varchar(15) NULL,
    consumo12 int NULL
)
GO

CREATE TABLE dbo.tb_tmp_equiparacao_endereco (
    codigo_logradouro int NULL,
    logradouro varchar(100) NULL,
    numero varchar(30) NULL,
    sistema_base int NULL,
    cadastro_base bigint NULL,
    sistema_comparacao int NULL,
    cadastro_comparacao bigint NULL,
    wkusuario int NULL,
    cod_contribuinte int NULL,
    nome varchar(150) NULL
)
GO

CREATE TABLE dbo.tb_tmp_guias_pagto (
    id int NULL,
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    vencimento datetime NULL,
    valor_correcao numeric(15,2) NULL,
    valor_multa numeric(15,2) NULL,
    valor_juros numeric(15,2) NULL,
    valor_sugerido numeric(15,2) NULL,
    endereco_localizacao varchar(255) NULL,
    usuario int NULL,
    nossonumero bigint NULL
)
GO

CREATE TABLE dbo.tb_tmp_nota_fiscaliza (
    cpfcnpj varchar(20) NULL,
    razaosocial varchar(255) NULL,
    numnotasemitidas int NULL,
    dataultimaemissao varchar(255) NULL,
    diassememissao int NULL,
    dataencerramento varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_tmp_posicao (
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    usuario int NULL,
    diferenca numeric(15,2) NULL,
    data_inscricao_divida datetime NULL
)
GO

CREATE TABLE dbo.tb_tmp_posicao_detalhada (
    contribuinte int NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    tributo int NULL,
    vencimento datetime NULL,
    valor numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_tmp_posicao_tributo (
    sistema int NULL,
    exercicio int NULL,
    tributo int NULL,
    valor numeric(15,2) NULL,
    valor_original numeric(15,2) NULL,
    correcao_parcelamento numeric(15,2) NULL,
    multa_parcelamento numeric(15,2) NULL,
    juros_parcelamento numeric(15,2) NULL,
    desconto_parcelamento numeric(15,2) NULL,
    honorario_parcelamento numeric(15,2) NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.tb_tmp_simulacao_parc (
    chave varchar(10) NULL,
    data_parcelamento datetime NULL,
    vencimento datetime NULL,
    contribuinte bigint NULL,
    sistema int NULL,
    seqsistema bigint NULL,
    ano int NULL,
    mes int NULL,
    parcela int NULL,
    cddivida int NULL,
    cdsubdivida int NULL,
    valor numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    outros numeric(15,2) NULL,
    valor_corrigido numeric(15,2) NULL,
    usuario int NULL,
    data_geracao datetime NULL,
    localizacao varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_tmp_simulacao_parc_det (
    chave varchar(10) NULL,
    parcela_limite int NULL,
    lei varchar(50) NULL,
    valor numeric(15,2) NULL,
    correcao numeric(15,2) NULL,
    multa numeric(15,2) NULL,
    juros numeric(15,2) NULL,
    outros numeric(15,2) NULL,
    desconto numeric(15,2) NULL,
    valor_corrigido numeric(15,2) NULL,
    usuario int NULL,
    desconto_correcao numeric(15,2) NULL,
    desconto_multa numeric(15,2) NULL,
    desconto_juros numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_transferencias_contribuinte (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cadastro float NULL,
    contribuinte int NULL,
    data_transferencia datetime NULL,
    exercicio int NULL,
    novo_contribuinte int NULL,
    sistema int NULL,
    wkusuario int NULL
)
GO

CREATE TABLE dbo.tb_tributos (
    exercicio int NULL,
    sistema int NULL,
    tributo int NULL,
    descricao varchar(150) NULL,
    plano int NULL,
    valor numeric(15,2) NULL,
    lei varchar(255) NULL,
    correcao int NULL,
    multa int NULL,
    juros int NULL,
    correcao_div int NULL,
    multa_div int NULL,
    juros_div int NULL,
    dividaativa int NULL,
    honorario int NULL,
    id_tipo_arrecadacao int NULL
)
GO

CREATE TABLE dbo.tb_tse_header (
    registro int NULL,
    uf varchar(2) NULL,
    cnpj varchar(14) NULL,
    data_processamento datetime NULL,
    numero_notificacao int NULL,
    numero_remessa int NULL,
    numero_lote int NULL,
    numero_correcao int NULL,
    numero_lote_correcao int NULL,
    versao_layout int NULL,
    espaco varchar(167) NULL,
    nome_layout varchar(7) NULL,
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE dbo.tb_tse_notasemitidas (
    registro int NULL,
    uf varchar(2) NULL,
    cnpj_destinatario varchar(14) NULL,
    tipo_emitente varchar(1) NULL,
    cnpj_cpf_emitente varchar(14) NULL,
    natureza varchar(4) NULL,
    modelo_nota varchar(3) NULL,
    data_emissao varchar(255) NULL,
    serie varchar(3) NULL,
    numero varchar(15) NULL,
    numero_substituida varchar(15) NULL,
    valor_total numeric(15,2) NULL,
    chave_acesso varchar(255) NULL,
    url varchar(255) NULL,
    cancelada varchar(255) NULL,
    id float NULL
)
GO

CREATE TABLE dbo.tb_tse_permissionarios (
    id_header float NULL,
    registro int NULL,
    tipo_pessoa varchar(1) NULL,
    cpf_cnpj varchar(14) NULL,
    nome varchar(100) NULL,
    data_permissao varchar(8) NULL,
    data_validade varchar(8) NULL,
    tipo_permissionario varchar(100) NULL
)
GO

CREATE TABLE dbo.tb_tse_prestador (
    registro int NULL,
    tipo varchar(2) NULL,
    cnpj varchar(14) NULL,
    nome varchar(150) NULL,
    natureza varchar(4) NULL,
    cnae varchar(7) NULL,
    espaco varchar(10) NULL,
    data_insercao datetime NULL,
    exercicio int NULL
)
GO

CREATE TABLE dbo.tb_ufm (
    exercicio int NULL,
    mes int NULL,
    referencia numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_usuario (
    usuario varchar(25) NULL,
    senha varchar(25) NULL,
    nome varchar(150) NULL,
    cargo varchar(150) NULL,
    documento varchar(150) NULL,
    adm varchar(3) NULL,
    assinatura varbinary(max) NULL,
    agua varchar(3) NULL,
    inativo varchar(1) NULL,
    inativado_user int NULL,
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE dbo.tb_usuario_grupo (
    id_usuario int NULL,
    id_grupo int NULL
)
GO

CREATE TABLE dbo.tb_vencimento (
    exercicio int NULL,
    cod_sistema int NULL,
    qtd_parcela int NULL,
    vencto1 datetime NULL,
    vencto2 datetime NULL,
    vencto3 datetime NULL,
    vencto4 datetime NULL,
    vencto5 datetime NULL,
    vencto6 datetime NULL,
    vencto7 datetime NULL,
    vencto8 datetime NULL,
    vencto9 datetime NULL,
    vencto10 datetime NULL,
    vencto11 datetime NULL,
    vencto12 datetime NULL,
    vencto_unica datetime NULL,
    desconto_unica numeric(15,2) NULL,
    vlr_expediente numeric(15,2) NULL,
    vlr_expediente_finan numeric(15,2) NULL,
    valor_minimo numeric(15,2) NULL
)
GO

CREATE TABLE dbo.tb_viarapida_configs (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    chave varchar(255) NULL,
    valor varchar(255) NULL
)
GO

CREATE TABLE dbo.tb_viarapida_log (
    data_importacao datetime NULL,
    cpfcnpj varchar(20) NULL,
    cadastro int NULL,
    contribuinte int NULL,
    log_tipo varchar(255) NULL,
    log varchar(max) NULL
)
GO

CREATE TABLE dbo.tb_vinculo_cadastros (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    sistema_origem int NULL,
    cadastro_origem bigint NULL,
    sistema_vinculado int NULL,
    cadastro_vinculado bigint NULL,
    usuario int NULL,
    data_inclusao datetime NULL,
    data_exclusao datetime NULL,
    usuario_exclusao int NULL
)
GO

CREATE TABLE dbo.tb_web_abertura (
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cod_empresa int NULL,
    data_geracao datetime NULL,
    tipo_abertura int NULL,
    cpf_cnpj varchar(20) NULL,
    nome_raz varchar(255) NULL,
    email varchar(255) NULL,
    status varchar(30) NULL
)
GO

CREATE TABLE dbo.tb_web_anexos (
    cpfcnpj varchar(14) NULL,
    nome varchar(100) NULL,
    arquivo varbinary(max) NULL
)
GO

CREATE TABLE dbo.tb_web_tipoabertura (
    codigo int NULL,
    descricao varchar(255) NULL
)
GO

CREATE TABLE dbo.tmp_conferencia_rubricas (
    id_usuario int NULL,
    plano int NULL,
    ficha varchar(255) NULL,
    id_planodecontas int NULL,
    codigo_rubrica varchar(255) NULL,
    descricao varchar(255) NULL,
    exercicio int NULL
)
GO

CREATE TABLE dbo.viarapida_config (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    usuario varchar(255) NULL,
    senha varchar(255) NULL,
    url_token varchar(max) NULL,
    url_inscricao varchar(255) NULL,
    url_consulta varchar(255) NULL,
    url_analise varchar(255) NULL,
    user_criacao int NULL,
    data datetime NULL,
    data_exclusao datetime NULL
)
GO

CREATE TABLE dbo.web_tb_banco (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    descricao_complementar varchar(255) NULL,
    mensagem varchar(max) NULL
)
GO

CREATE TABLE dbo.web_tb_certidoes (
    rastreamento varchar(255) NULL
)
GO

CREATE TABLE dbo.web_tb_configs (
    chave varchar(255) NULL,
    exercicio int NULL,
    valor varchar(255) NULL
)
GO

CREATE TABLE dbo.web_tb_contribuinte (
    aceite varchar(255) NULL,
    bairro varchar(255) NULL,
    celular varchar(255) NULL,
    cep varchar(10) NULL,
    cidade int NULL,
    cnpj varchar(20) NULL,
    codigo int NULL,
    complemento varchar(255) NULL,
    cpf varchar(20) NULL,
    data_aprovacao datetime NULL,
    email varchar(255) NULL,
    estadocivil varchar(255) NULL,
    inscrestadual varchar(255) NULL,
    logradouro varchar(255) NULL,
    nacionalidade varchar(255) NULL,
    nome varchar(255) NULL,
    nomefantasia varchar(255) NULL,
    numero int NULL,
    observacao varchar(max) NULL,
    optante_simples varchar(255) NULL,
    pessoa varchar(255) NULL,
    regime varchar(255) NULL,
    rg varchar(255) NULL,
    senha varchar(255) NULL,
    sexo varchar(255) NULL,
    tel_comercial varchar(255) NULL,
    tel_residencial varchar(255) NULL,
    tipo_contribuinte varchar(255) NULL,
    uf int NULL,
    usuario int NULL
)
GO

CREATE TABLE dbo.web_tb_contribuinte_cnae (
    codigo int NULL,
    contribuinte_web int NULL,
    descricao varchar(255) NULL
)
GO

CREATE TABLE dbo.web_tb_contribuinte_log (
    contribuinte int NULL,
    senha varchar(20) NULL,
    ip varchar(50) NULL,
    data datetime NULL
)
GO

CREATE TABLE dbo.web_tb_contribuinte_servico (
    contribuinte_web int NULL,
    grupo int NULL,
    subitem varchar(255) NULL
)
GO

CREATE TABLE dbo.web_tb_contribuinte_socio (
    bairro varchar(255) NULL,
    cep varchar(10) NULL,
    cidade varchar(255) NULL,
    complemento varchar(255) NULL,
    contribuinte_web int NULL,
    cpfcnpj varchar(20) NULL,
    email varchar(255) NULL,
    logradouro varchar(255) NULL,
    nome varchar(255) NULL,
    numero int NULL,
    uf varchar(255) NULL
)
GO

CREATE TABLE dbo.web_tb_cosif (
    cod varchar(20) NULL,
    titulocontabil varchar(255) NULL
)
GO

CREATE TABLE dbo.web_tb_direitosacesso (
    cpfcnpj varchar(14) NULL,
    idusuarioautorizador int NULL,
    itbi int NULL,
    escrituracao int NULL,
    escrituracaofinanceira int NULL,
    notafiscal int NULL,
    web int NULL
)
GO

CREATE TABLE dbo.web_tb_escrituracao (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cpfcnpjdestino varchar(20) NULL,
    cpfcnpjorigem varchar(20) NULL,
    datacancelamento datetime NULL,
    dataescrituracao datetime NULL,
    datavencimento datetime NULL,
    endereco varchar(255) NULL,
    enderecobairro varchar(255) NULL,
    enderecocep varchar(255) NULL,
    enderecocomplemento varchar(255) NULL,
    endereconumero varchar(255) NULL,
    idcidade int NULL,
    nfdataemissao datetime NULL,
    nfnumero varchar(255) NULL,
    nfserie varchar(255) NULL,
    nfstatus varchar(255) NULL,
    nome varchar(255) NULL,
    observacao varchar(max) NULL,
    telefone varchar(255) NULL,
    tipo int NULL
)
GO

CREATE TABLE dbo.web_tb_escrituracaofinanceira (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    anocompetencia int NULL,
    cpfcnpj varchar(20) NULL,
    datacancelamento datetime NULL,
    dataescrituracao datetime NULL,
    datavencimento datetime NULL,
    endereco varchar(255) NULL,
    enderecobairro varchar(255) NULL,
    enderecocep varchar(255) NULL,
    enderecocomplemento varchar(255) NULL,
    endereconumero varchar(255) NULL,
    mescompetencia varchar(255) NULL,
    nome varchar(255) NULL,
    observacao varchar(max) NULL,
    status int NULL,
    telefone varchar(255) NULL
)
GO

CREATE TABLE dbo.web_tb_escrituracaofinanceiraitens (
    aliquota numeric(18,6) NULL,
    codativservico int NULL,
    cosif varchar(20) NULL,
    idescrituracaofinanceira int NULL,
    plano varchar(255) NULL,
    recolhe varchar(255) NULL,
    valoriss numeric(15,2) NULL,
    vlrlancamento numeric(15,2) NULL
)
GO

CREATE TABLE dbo.web_tb_escrituracaoitens (
    aliquota numeric(18,6) NULL,
    descricao varchar(255) NULL,
    idescrituracao int NULL,
    retido numeric(15,2) NULL,
    valor numeric(15,2) NULL,
    valoriss numeric(15,2) NULL
)
GO

CREATE TABLE dbo.web_tb_escrituracaologs (
    boletonossonumero bigint NULL,
    idescrituracao int NULL
)
GO

CREATE TABLE dbo.web_tb_gruposervico (
    grupo int NULL,
    descricaogrupo varchar(500) NULL
)
GO

CREATE TABLE dbo.web_tb_rodape (
    id int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE dbo.web_tb_servico (
    grupo int NULL,
    subitemlista int NULL,
    descitemlista varchar(1024) NULL,
    aliquota numeric(18,6) NULL,
    exercicio int NULL,
    issretido bit NULL,
    lei_municipal varchar(30) NULL
)
GO

-- The database both programs share (db/bdsmstv.mdb beside them), for the SQLite engine that stands
-- in for Jet (stubs/OleDb.vb); the build makes the file from this one when there is none.
-- Yes/No columns are never null: a null written to one becomes its default, as in Jet.
create table windows (
  idwindow integer primary key autoincrement,
  name text(255), UserSMS text(255), PassSMS text(255), TagSMS text(255), Font text(255),
  BackImage text(255), TextoDefault text(255), TextoLogo text(255), TextoPie text(255),
  IniciarMensaje text(25),
  -- Colours are Color.ToArgb values kept as text: the programs test them against "".
  FontColor text(20), FontColorLogo text(20), BackColor1 text(20), BackColor2 text(20),
  BackColorAlternate text(20), CabeceraBackColor text(20),
  MostrarTextos bit not null on conflict replace default 0,
  HayGanchos bit not null on conflict replace default 0,
  HayPublicidad bit not null on conflict replace default 0,
  AleatorioPublicidad bit not null on conflict replace default 0,
  NoEnviarPendientes bit not null on conflict replace default 0,
  VerFecha bit not null on conflict replace default 0,
  VerMovil bit not null on conflict replace default 0,
  HayMultimedia bit not null on conflict replace default 0,
  FontIsBold bit not null on conflict replace default 0,
  IsAlternate bit not null on conflict replace default 0,
  HayFiltros bit not null on conflict replace default 0,
  Tipo int, FontSize int, FontSizeLogo int, FontSizePie int, Delay int,
  Width int, LeftText int, Height int, HeightLogo int, VelocidadScroll int, CabeceraAltura int,
  AlignColor int, WidthText int, SegDelayGancho int, PorcentGancho int, MinAntiguoMensaje int,
  MinPublicidad int, TiempoRefresco int, TiempoInactividad int, TiempoVueltaActividad int,
  TiempoMultimedia int, NumWindows int, TiempoExposicion int
);
create table mensajes (
  idmensaje integer primary key autoincrement,
  idwindow int, codsms text(50), movil text(25), mensaje text(255), fecha datetime,
  aparecido bit not null on conflict replace default 0,
  fechaenvio datetime,
  directo bit not null on conflict replace default 0,
  contestado bit not null on conflict replace default 0
);
create table ganchos (idgancho integer primary key autoincrement, idwindow int, mensaje text(255), delay int);
create table publicidad (idpublicidad integer primary key autoincrement, idwindow int, publicidad text(255), delay int);
create table filtros (idfiltro integer primary key autoincrement, filtro text(255), sustituir text(255));
create table multimedia (idmultimedia integer primary key autoincrement, idwindow int, idtipo int, ruta text(255));
create table listanegra (movil text(25) primary key);
create table config (clave text(25) primary key, valor text(250));
insert into config values ('bbddVersion', '1');
insert into config values ('HayFiltros', '0');
create table respuestas (idrespuesta integer primary key autoincrement, idwindow int, texto text(255), fecha datetime, log memo);
create table respuestasmovil (idrespuesta int references respuestas (idrespuesta) on delete cascade, movil text(20), primary key (idrespuesta, movil));

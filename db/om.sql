-- The object managers' storage (src/OM_Loans/): loaded after schema.sql and framework.sql.
-- om_trecord: a record's status, who changed it last and when, and what its screen keeps in
-- TBLCONTROL, by object manager and key ("Br|Prd|Acct"); om_tdraft: the drafts; om_thistory: each
-- stored version before a change. The screens' tables below hold their dataset tables' columns.
DROP TABLE IF EXISTS om_trecord CASCADE;
CREATE TABLE om_trecord (omname varchar(40) NOT NULL, keyval varchar(200) NOT NULL, status varchar(20) NOT NULL,
    modifiedby varchar(40), modifieddate varchar(40), ctlxml text, PRIMARY KEY (omname, keyval));
DROP TABLE IF EXISTS om_tdraft CASCADE;
CREATE TABLE om_tdraft (draftid serial PRIMARY KEY, omname varchar(40) NOT NULL, keyval varchar(200) NOT NULL,
    usrid varchar(40), savedon varchar(40), snapxml text);
DROP TABLE IF EXISTS om_thistory CASCADE;
CREATE TABLE om_thistory (histid serial PRIMARY KEY, omname varchar(40) NOT NULL, keyval varchar(200) NOT NULL,
    status varchar(20), modifiedby varchar(40), modifieddate varchar(40), snapxml text);

-- The lists of the screens (FnRtnListItem): column text is shown, value is kept; the screens'
-- own db/screens_NN.sql add the rows.
DROP TABLE IF EXISTS sam_tlistitem CASCADE;
CREATE TABLE sam_tlistitem (purpose varchar(40) NOT NULL, seq integer NOT NULL, text varchar(200) NOT NULL,
    value varchar(200) NOT NULL, PRIMARY KEY (purpose, seq));

DROP TABLE IF EXISTS "sam_tacctpayouts" CASCADE;
CREATE TABLE "sam_tacctpayouts" (
    "dbrid" text, "brid" text, "dprdid" text, "prdid" text, "acctid" text, "remove" text,
    "payoutid" text, "dpayouttype" text, "payouttype" text, "sequenceno" text, "isownbank" text,
    "dpayoutbrid" text, "payoutbrid" text, "dpayoutprdid" text, "payoutprdid" text,
    "payoutacctid" text, "excessamtcredit" text, "creditpercentage" text, "destmicrno" text,
    "destprdid" text, "destldgrfoliono" text, "destacctno" text, "destacctname" text
);

DROP TABLE IF EXISTS "lon_tacctschdetl" CASCADE;
CREATE TABLE "lon_tacctschdetl" (
    "dbrid" text, "brid" text, "dprdid" text, "prdid" text, "dacctid" text, "acctid" text,
    "drevid" text, "revid" text, "purpose" text, "revtype" text, "conprepay" text, "conemi" text,
    "eminew" text, "revdate" text, "effdate" text, "revlnamt" text, "revdays" text,
    "revmonths" text, "revexpdate" text, "revintvariance" text, "revintvarrate" text,
    "remarks" text
);

DROP TABLE IF EXISTS "lon_tinstent" CASCADE;
CREATE TABLE "lon_tinstent" (
    "lnamt" text, "tenuredays" text, "tenuremonths" text, "openingdt" text, "expirydt" text,
    "intvariance" text, "intvarrate" text, "dbrid" text, "brid" text, "dprdid" text, "prdid" text,
    "dacctid" text, "acctid" text, "alteracctid" text, "brid_fk" text, "prdid_fk" text,
    "cusid_fk" text, "oprbrid" text, "tenureyears" text, "title" text, "initial" text,
    "memfname" text, "memmname" text, "totnoofjlitems" text, "appliedamt" text, "valuedt" text,
    "processingdt" text, "dcusbrid" text, "cusbrid" text, "dcusid" text, "cusid" text,
    "memlname" text, "acctleveladd" text, "jloptionchg" text, "totgrwt" text, "totignorewt" text,
    "totnetwt" text, "totjlvalue" text, "toteligibleamt" text, "purpofln" text, "dsectorcode" text,
    "sectorcode" text, "sanctionamt" text, "sanctiondt" text, "cyid" text, "splrateid" text,
    "remarks" text, "dappregno" text, "appregno" text, "dempdgncd" text, "empdgncd" text,
    "dsanctionby" text, "sanctionby" text, "sanctnauth" text, "lsono" text, "moratoriummonth" text,
    "balancedays" text, "repaystdt" text, "ttsfplintamt" text, "ttsfsfddt" text,
    "cbofsarfaesiinitd" text, "ttdaofnoticeissedt" text, "ttdaofpossiondt" text,
    "ttdaofsaledt" text, "ttsfvalofproperty" text, "cbofmulfinance" text, "cbofraud" text,
    "landline" text, "mobile" text, "email" text, "fax" text, "pan" text, "mnuid" text
);

DROP TABLE IF EXISTS "lon_tacctbaln" CASCADE;
CREATE TABLE "lon_tacctbaln" (
    "brid" text, "prdid" text, "acctid" text, "totos" text, "lstdmddt" text, "nxtdmddt" text,
    "totprinduefrm" text
);

DROP TABLE IF EXISTS "lon_tcollatacctlink" CASCADE;
CREATE TABLE "lon_tcollatacctlink" (
    "dbrid" text, "brid" text, "dprdid" text, "prdid" text, "dacctid" text, "acctid" text,
    "brid_fk" text, "acctid_fk" text, "prdid_fk" text, "coll_id_lon_tcollatacctlink" text
);

DROP TABLE IF EXISTS "lon_tcollatdetl" CASCADE;
CREATE TABLE "lon_tcollatdetl" (
    "brid" text, "prdid" text, "acctid" text, "dseccode" text, "seccode" text, "coll_id" text,
    "coldetail" text, "colltype" text, "descr" text, "colldate" text, "secworth" text,
    "margin" text, "pledgetobank" text, "pledgetoothins" text, "secownedby" text,
    "dsecownerbrid" text, "secownerbrid" text, "secownercusid" text, "insurreq" text,
    "insurno" text, "status" text, "insurfrm" text, "insurto" text, "insuramt" text,
    "insurpremamt" text, "insurconame" text, "insurdesc" text
);

DROP TABLE IF EXISTS "lon_tcollatprop" CASCADE;
CREATE TABLE "lon_tcollatprop" (
    "brid" text, "prdid" text, "acctid" text, "coll_id_lon_tcollatprop" text, "dassettype" text,
    "assettype" text, "location" text, "unitsqfeet_meter" text, "area" text, "legalopinion" text,
    "dauditorname" text, "auditorname" text, "incomeearned" text, "incomeperiod" text,
    "income" text, "undividedshare" text
);

DROP TABLE IF EXISTS "lon_tcollatamdetl" CASCADE;
CREATE TABLE "lon_tcollatamdetl" (
    "brid" text, "prdid" text, "acctid" text, "coll_id_lon_tcollatamdetl" text, "regnno" text,
    "vehicletype" text, "modelyear" text, "modeltype" text, "new_or_old" text,
    "date_of_purchase" text, "engineno" text, "chassisno" text, "rtofdupkey" text,
    "rtofrcbook" text, "rcbookno" text, "noofprevowners" text, "manufactureby" text,
    "manufacturedate" text
);

DROP TABLE IF EXISTS "lon_tcollatpsdetl" CASCADE;
CREATE TABLE "lon_tcollatpsdetl" (
    "brid" text, "prdid" text, "acctid" text, "coll_id_lon_tcollatpsdetl" text, "type" text,
    "docno" text, "no_of_units" text, "value_per_unit" text, "purchasedate" text,
    "assnoteddate" text, "tradable" text, "duedate" text, "facevalue" text, "surrendervalue" text
);

DROP TABLE IF EXISTS "lon_tconsartdetl" CASCADE;
CREATE TABLE "lon_tconsartdetl" (
    "brid" text, "prdid" text, "acctid" text, "darticletype" text, "articletype" text,
    "makername" text, "model" text, "articledesc" text, "purchasedate_lon_tconsartdetl" text,
    "articlevalue" text, "coll_id_lon_tconsartdetl" text
);

DROP TABLE IF EXISTS "lon_tstktrddetl" CASCADE;
CREATE TABLE "lon_tstktrddetl" (
    "brid" text, "prdid" text, "acctid" text, "valuationdate" text, "valueofstock" text,
    "quantity" text, "salesperiod" text, "salestrnover" text, "hypothecationdetl" text,
    "coll_id_lon_tstktrddetl" text
);

DROP TABLE IF EXISTS "lon_tfurnmchdetl" CASCADE;
CREATE TABLE "lon_tfurnmchdetl" (
    "brid" text, "prdid" text, "acctid" text, "valuedate" text, "itemdesc" text,
    "quantity_lon_tfurnmchdetl" text, "totvalue" text, "coll_id_lon_tfurnmchdetl" text
);

DROP TABLE IF EXISTS "lon_tcollatdocuments" CASCADE;
CREATE TABLE "lon_tcollatdocuments" (
    "brid" text, "prdid" text, "acctid" text, "coll_id_lon_tcollatdocuments" text,
    "date_title_deeds" text, "doc_in" text, "docdt" text, "elecfilepath" text, "elecfilename" text,
    "doclocation" text, "docname" text, "docduedt" text, "docdetails" text, "encumfrmdt" text,
    "encumtodt" text
);

DROP TABLE IF EXISTS "brs_tinstent" CASCADE;
CREATE TABLE "brs_tinstent" (
    "brid" text, "prdid" text, "cfpol" text, "cusid" text, "ltxtcoapp" text, "ltxttotmoninc" text,
    "ltxttotmonded" text, "ltxtprojcost" text, "ltxtbussenp" text, "ltxtnbank" text,
    "ltxtprimesec" text, "ltxtperfs" text, "ltxtmodofrepay" text, "ltxtcibil" text,
    "ltxtfinpapers" text, "dbrid" text, "dprdid" text, "acctid" text, "maxscorepre" text,
    "maxscoreocc" text, "maxscoreage" text, "maxscoreedu" text, "maxscoreser" text,
    "maxscoreincase" text, "maxscorebus" text, "maxscorebank" text, "maxscorecibil" text,
    "maxscoreiir" text, "maxscoreoth" text, "maxscorenet" text, "maxscoreltv" text,
    "maxscoreprime" text, "maxscoreadd" text, "maxscoremode" text, "maxscoreborr" text,
    "maxscorepos" text, "maxscorerepayment" text, "maxscorecheq" text, "pre" text, "occ" text,
    "age" text, "edu" text, "ser" text, "incase" text, "bus" text, "bank" text, "cibil" text,
    "iir" text, "oth" text, "net" text, "ltv" text, "prime" text, "add" text, "mode" text,
    "borr" text, "pos" text, "repayment" text, "cheq" text, "total" text, "score" text
);

DROP TABLE IF EXISTS "lon_select" CASCADE;
CREATE TABLE "lon_select" (
    "acctid" text, "brid" text, "prdid" text, "cusid" text, "occold" text, "iirold" text,
    "netold" text, "primeold" text, "ltvold" text
);

DROP TABLE IF EXISTS "lon_tjlrate" CASCADE;
CREATE TABLE "lon_tjlrate" (
    "brid" text, "prdid" text, "acctid" text, "jlmrktrate" text, "ignoreper" text
);

DROP TABLE IF EXISTS "cus_tcusmst" CASCADE;
CREATE TABLE "cus_tcusmst" (
    "cusid" text, "memfathusfname" text, "memfathusmname" text, "memid" text, "surtype" text,
    "memfathuslname" text, "whetherrepatriate" text, "dob" text
);

DROP TABLE IF EXISTS "lon_tjldetl" CASCADE;
CREATE TABLE "lon_tjldetl" (
    "brid" text, "prdid" text, "acctid" text, "coll_id" text, "seqno" text, "jeweltype" text,
    "partiofjewels" text, "noofitems" text, "grwt" text, "ignorewt" text, "netwt" text,
    "jlvalue" text, "eligibleamt" text
);

DROP TABLE IF EXISTS "sam_tadddetl" CASCADE;
CREATE TABLE "sam_tadddetl" (
    "lano" text, "brid" text, "prdid" text, "acctid" text, "address" text, "cusid" text
);

DROP TABLE IF EXISTS "lon_tacctcharges" CASCADE;
CREATE TABLE "lon_tacctcharges" (
    "brid" text, "prdid" text, "acctid" text, "chargeid" text
);

DROP TABLE IF EXISTS "sam_tert" CASCADE;
CREATE TABLE "sam_tert" (
    "dbrid" text, "brid" text, "dprdid" text, "prdid" text, "dacctid" text, "acctid" text,
    "purpose" text, "sancamt" text, "lnamt" text, "revlnamt" text, "revemi" text, "revtenr" text,
    "revroi" text, "rb1" text, "rb2" text, "roi" text, "emi" text, "tenr" text, "exemi" text,
    "extenr" text, "exroi" text, "rbroi1" text, "rbroi2" text, "newroi" text, "newemi" text,
    "newtenr" text, "rbemi1" text, "rbemi2" text, "rbtenr1" text, "rbtenr2" text, "cusid" text,
    "acctname" text, "accstatus" text, "disbstat" text, "lontenure" text, "expdate" text,
    "insuexecby" text, "comminu" text, "loanroi" text, "loanemi" text, "cersai" text,
    "property" text, "polino" text, "policynatur" text, "policover" text, "insurtype" text,
    "polibene" text, "policer" text, "policostdt" text, "policoendt" text, "poliprstdt" text,
    "poliprendt" text, "lstprpaidt" text, "lstnxtdudt" text, "marbui" text, "preamt" text,
    "gsttax" text, "toprem" text, "prpayfr" text, "polinomi" text, "popapar" text,
    "addicovdet" text, "addrdetail" text, "processedby" text, "id" text, "contdet" text,
    "attach" text, "fileno" text, "disbamt" text, "fdisb" text, "lasdisb" text, "acctstat" text,
    "accstatnpa" text, "dtcreate" text, "secid" text, "propid" text, "rezval" text, "dtmod" text,
    "dtsat" text, "mnuid" text, "dcsec" text, "dmsec" text, "dssec" text, "bulk" text, "satis" text,
    "linkaccts" text, "latitude" text, "longitude" text, "marketval" text, "asondate" text,
    "totasec" text, "updateby" text, "updateon" text, "lasupdate" text, "lstappr" text,
    "txtbuildername" text, "txtprojectname" text, "txtspecify" text, "cbocommercial" text,
    "cboindhouse" text, "cbovacant" text, "cbotypofproperty" text, "cbotypeoftrans" text
);

DROP TABLE IF EXISTS "lon_tlccreation" CASCADE;
CREATE TABLE "lon_tlccreation" (
    "dbrid" text, "brid" text, "dprdid" text, "prdid" text, "dacctid" text, "acctid" text,
    "customerid" text, "custname" text, "benname" text, "benaddr" text, "bencharges" text,
    "benbankcredit" text, "typeoflc" text, "dateofissue" text, "expirydate" text, "place" text,
    "country" text, "amount" text, "variation" text, "creditavailwith" text, "creditavailby" text,
    "usance" text, "draftstobedrawn" text, "deferredpayment" text, "partialshipment" text,
    "transshipments" text, "shipmentfrom" text, "shipmentto" text, "latestshipdt" text,
    "goodsdescription" text, "documents" text, "conditions" text, "presenteddoc" text,
    "instruction" text
);

DROP TABLE IF EXISTS "lon_tlnapplnreg" CASCADE;
CREATE TABLE "lon_tlnapplnreg" (
    "dbrid" text, "brid" text, "dprdid" text, "prdid" text, "dlano" text, "lano" text,
    "receiptdate" text, "prdname" text, "cusid" text, "memno" text, "title" text, "initial" text,
    "memlname" text, "purpose" text, "loanno" text, "amtapplied" text, "amtrecommended" text,
    "sancamt" text, "loanamt" text, "servcharge" text, "servamout" text, "servdate" text,
    "recno" text, "applnstatus" text, "inspectiondate" text, "lsono" text, "lsonodate" text,
    "dateoffirstdisb" text, "dateoffinaldisb" text, "bcs_sent_ho" text, "evc_sent_ho" text,
    "dsanctionby" text, "sanctionby" text, "sancdate" text
);

DROP TABLE IF EXISTS "lon_tlnapplnregdetl" CASCADE;
CREATE TABLE "lon_tlnapplnregdetl" (
    "brid" text, "prdid" text, "lano" text, "type" text, "jointid" text, "memberno" text,
    "appfname" text, "applname" text
);

DROP TABLE IF EXISTS "sam_tlienrefdet" CASCADE;
CREATE TABLE "sam_tlienrefdet" (
    "brid" text, "prdid" text, "acctid" text, "br_fkid" text, "prd_fkid" text,
    "dbrid_sam_tlienrefdet" text, "brid_sam_tlienrefdet" text, "dprdid_sam_tlienrefdet" text,
    "prdid_sam_tlienrefdet" text, "dacctid_sam_tlienrefdet" text, "acctid_sam_tlienrefdet" text,
    "depaccruint" text, "eligibleamt" text
);

DROP TABLE IF EXISTS "brs_tbillsreceivdet" CASCADE;
CREATE TABLE "brs_tbillsreceivdet" (
    "brid" text, "dbrsprdid" text, "brsprdid" text, "dbrsacctid" text, "brsacctid" text,
    "brdid" text, "totalchequeamount" text, "tochequeno" text
);

DROP TABLE IF EXISTS "brs_tinstracctlink" CASCADE;
CREATE TABLE "brs_tinstracctlink" (
    "brid" text, "brsprdid" text, "brsacctid" text, "brid_brs_tinstracctlink" text, "prdid" text,
    "acctid" text, "dcmpid1" text, "dprdid" text, "dacctid" text
);

DROP TABLE IF EXISTS "sam_tpdc" CASCADE;
CREATE TABLE "sam_tpdc" (
    "brid" text, "brsprdid" text, "brsacctid" text, "chequeno" text, "chequedt" text, "amount" text,
    "bankname_sam_tpdc" text, "draweebranch" text, "chequesubmission" text
);

